Partial Class frmModelo390
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.txtNombreRepresentante3 = New System.Windows.Forms.TextBox()
        Me.txtNombreRepresentante2 = New System.Windows.Forms.TextBox()
        Me.txtCifRepresentante3 = New System.Windows.Forms.TextBox()
        Me.txtCifRepresentante2 = New System.Windows.Forms.TextBox()
        Me.txtCifRepresentante1 = New System.Windows.Forms.TextBox()
        Me.txtNombreRepresentante1 = New System.Windows.Forms.TextBox()
        Me.txtEpigrafeActividad5 = New System.Windows.Forms.TextBox()
        Me.txtClaveActividad5 = New System.Windows.Forms.TextBox()
        Me.txtActividad5 = New System.Windows.Forms.TextBox()
        Me.txtEpigrafeActividad4 = New System.Windows.Forms.TextBox()
        Me.txtClaveActividad4 = New System.Windows.Forms.TextBox()
        Me.txtActividad4 = New System.Windows.Forms.TextBox()
        Me.txtEpigrafeActividad3 = New System.Windows.Forms.TextBox()
        Me.txtClaveActividad3 = New System.Windows.Forms.TextBox()
        Me.txtActividad3 = New System.Windows.Forms.TextBox()
        Me.txtEpigrafeActividad2 = New System.Windows.Forms.TextBox()
        Me.txtClaveActividad2 = New System.Windows.Forms.TextBox()
        Me.txtActividad2 = New System.Windows.Forms.TextBox()
        Me.txtEpigrafeActividad1 = New System.Windows.Forms.TextBox()
        Me.txtClaveActividad1 = New System.Windows.Forms.TextBox()
        Me.txtActividad1 = New System.Windows.Forms.TextBox()
        Me.txtEpigrafeActividad0 = New System.Windows.Forms.TextBox()
        Me.txtObligacion347 = New System.Windows.Forms.TextBox()
        Me.txtClaveActividad0 = New System.Windows.Forms.TextBox()
        Me.txtActividad0 = New System.Windows.Forms.TextBox()
        Me.txtNombreEmpresa = New System.Windows.Forms.TextBox()
        Me.txtCifEmpresa = New System.Windows.Forms.TextBox()
        Me.txtEjercicio = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtCasilla47 = New System.Windows.Forms.TextBox()
        Me.txtCasilla44 = New System.Windows.Forms.TextBox()
        Me.txtCasilla602 = New System.Windows.Forms.TextBox()
        Me.txtCasilla43 = New System.Windows.Forms.TextBox()
        Me.txtCasilla601 = New System.Windows.Forms.TextBox()
        Me.txtCasilla599 = New System.Windows.Forms.TextBox()
        Me.txtCasilla600 = New System.Windows.Forms.TextBox()
        Me.txtCasilla36 = New System.Windows.Forms.TextBox()
        Me.txtCasilla35 = New System.Windows.Forms.TextBox()
        Me.txtCasilla30 = New System.Windows.Forms.TextBox()
        Me.txtCasilla34 = New System.Windows.Forms.TextBox()
        Me.txtCasilla28 = New System.Windows.Forms.TextBox()
        Me.txtCasilla552 = New System.Windows.Forms.TextBox()
        Me.txtCasilla26 = New System.Windows.Forms.TextBox()
        Me.txtCasilla06 = New System.Windows.Forms.TextBox()
        Me.txtCasilla29 = New System.Windows.Forms.TextBox()
        Me.txtCasilla33 = New System.Windows.Forms.TextBox()
        Me.txtCasilla27 = New System.Windows.Forms.TextBox()
        Me.txtCasilla551 = New System.Windows.Forms.TextBox()
        Me.txtCasilla25 = New System.Windows.Forms.TextBox()
        Me.txtCasilla05 = New System.Windows.Forms.TextBox()
        Me.txtCasilla548 = New System.Windows.Forms.TextBox()
        Me.txtCasilla24 = New System.Windows.Forms.TextBox()
        Me.txtCasilla04 = New System.Windows.Forms.TextBox()
        Me.txtCasilla547 = New System.Windows.Forms.TextBox()
        Me.txtCasilla23 = New System.Windows.Forms.TextBox()
        Me.txtCasilla03 = New System.Windows.Forms.TextBox()
        Me.txtCasilla546 = New System.Windows.Forms.TextBox()
        Me.txtCasilla22 = New System.Windows.Forms.TextBox()
        Me.txtCasilla02 = New System.Windows.Forms.TextBox()
        Me.txtCasilla545 = New System.Windows.Forms.TextBox()
        Me.txtCasilla21 = New System.Windows.Forms.TextBox()
        Me.txtCasilla01 = New System.Windows.Forms.TextBox()
        Me.txtNombreEmpresa2 = New System.Windows.Forms.TextBox()
        Me.txtCifEmpresa2 = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtcasilla49 = New System.Windows.Forms.TextBox()
        Me.txtcasilla51 = New System.Windows.Forms.TextBox()
        Me.txtcasilla614 = New System.Windows.Forms.TextBox()
        Me.txtcasilla598 = New System.Windows.Forms.TextBox()
        Me.txtcasilla59 = New System.Windows.Forms.TextBox()
        Me.txtcasilla57 = New System.Windows.Forms.TextBox()
        Me.txtcasilla638 = New System.Windows.Forms.TextBox()
        Me.txtcasilla634 = New System.Windows.Forms.TextBox()
        Me.txtcasilla630 = New System.Windows.Forms.TextBox()
        Me.txtcasilla606 = New System.Windows.Forms.TextBox()
        Me.txtcasilla48 = New System.Windows.Forms.TextBox()
        Me.txtcasilla50 = New System.Windows.Forms.TextBox()
        Me.txtcasilla613 = New System.Windows.Forms.TextBox()
        Me.txtcasilla612 = New System.Windows.Forms.TextBox()
        Me.txtcasilla597 = New System.Windows.Forms.TextBox()
        Me.txtcasilla58 = New System.Windows.Forms.TextBox()
        Me.txtcasilla56 = New System.Windows.Forms.TextBox()
        Me.txtcasilla637 = New System.Windows.Forms.TextBox()
        Me.txtcasilla633 = New System.Windows.Forms.TextBox()
        Me.txtcasilla629 = New System.Windows.Forms.TextBox()
        Me.txtcasilla636 = New System.Windows.Forms.TextBox()
        Me.txtcasilla632 = New System.Windows.Forms.TextBox()
        Me.txtcasilla605 = New System.Windows.Forms.TextBox()
        Me.txtcasilla628 = New System.Windows.Forms.TextBox()
        Me.txtcasilla611 = New System.Windows.Forms.TextBox()
        Me.txtcasilla635 = New System.Windows.Forms.TextBox()
        Me.txtcasilla631 = New System.Windows.Forms.TextBox()
        Me.txtcasilla604 = New System.Windows.Forms.TextBox()
        Me.txtcasilla627 = New System.Windows.Forms.TextBox()
        Me.txtcasilla197 = New System.Windows.Forms.TextBox()
        Me.txtcasilla588 = New System.Windows.Forms.TextBox()
        Me.txtcasilla221 = New System.Windows.Forms.TextBox()
        Me.txtcasilla603 = New System.Windows.Forms.TextBox()
        Me.txtcasilla215 = New System.Windows.Forms.TextBox()
        Me.txtcasilla587 = New System.Windows.Forms.TextBox()
        Me.txtcasilla220 = New System.Windows.Forms.TextBox()
        Me.txtcasilla196 = New System.Windows.Forms.TextBox()
        Me.txtcasilla214 = New System.Windows.Forms.TextBox()
        Me.txtcasilla191 = New System.Windows.Forms.TextBox()
        Me.txtcasilla190 = New System.Windows.Forms.TextBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.txtcasilla65 = New System.Windows.Forms.TextBox()
        Me.txtcasilla64 = New System.Windows.Forms.TextBox()
        Me.txtcasilla62 = New System.Windows.Forms.TextBox()
        Me.txtcasilla639 = New System.Windows.Forms.TextBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.txtcasilla108 = New System.Windows.Forms.TextBox()
        Me.txtcasilla104 = New System.Windows.Forms.TextBox()
        Me.txtcasilla105 = New System.Windows.Forms.TextBox()
        Me.txtcasilla110 = New System.Windows.Forms.TextBox()
        Me.txtcasilla103 = New System.Windows.Forms.TextBox()
        Me.txtcasilla99 = New System.Windows.Forms.TextBox()
        Me.txtcasilla662 = New System.Windows.Forms.TextBox()
        Me.txtcasilla98 = New System.Windows.Forms.TextBox()
        Me.txtcasilla97 = New System.Windows.Forms.TextBox()
        Me.txtcasilla95 = New System.Windows.Forms.TextBox()
        Me.txtcasilla86 = New System.Windows.Forms.TextBox()
        Me.txtcasilla85 = New System.Windows.Forms.TextBox()
        Me.txtcasilla84 = New System.Windows.Forms.TextBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.txtcasilla230 = New System.Windows.Forms.TextBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage8.SuspendLayout()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(950, 1070)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.TextBox3)
        Me.TabPage1.Controls.Add(Me.TextBox2)
        Me.TabPage1.Controls.Add(Me.TextBox1)
        Me.TabPage1.Controls.Add(Me.txtNombreRepresentante3)
        Me.TabPage1.Controls.Add(Me.txtNombreRepresentante2)
        Me.TabPage1.Controls.Add(Me.txtCifRepresentante3)
        Me.TabPage1.Controls.Add(Me.txtCifRepresentante2)
        Me.TabPage1.Controls.Add(Me.txtCifRepresentante1)
        Me.TabPage1.Controls.Add(Me.txtNombreRepresentante1)
        Me.TabPage1.Controls.Add(Me.txtEpigrafeActividad5)
        Me.TabPage1.Controls.Add(Me.txtClaveActividad5)
        Me.TabPage1.Controls.Add(Me.txtActividad5)
        Me.TabPage1.Controls.Add(Me.txtEpigrafeActividad4)
        Me.TabPage1.Controls.Add(Me.txtClaveActividad4)
        Me.TabPage1.Controls.Add(Me.txtActividad4)
        Me.TabPage1.Controls.Add(Me.txtEpigrafeActividad3)
        Me.TabPage1.Controls.Add(Me.txtClaveActividad3)
        Me.TabPage1.Controls.Add(Me.txtActividad3)
        Me.TabPage1.Controls.Add(Me.txtEpigrafeActividad2)
        Me.TabPage1.Controls.Add(Me.txtClaveActividad2)
        Me.TabPage1.Controls.Add(Me.txtActividad2)
        Me.TabPage1.Controls.Add(Me.txtEpigrafeActividad1)
        Me.TabPage1.Controls.Add(Me.txtClaveActividad1)
        Me.TabPage1.Controls.Add(Me.txtActividad1)
        Me.TabPage1.Controls.Add(Me.txtEpigrafeActividad0)
        Me.TabPage1.Controls.Add(Me.txtObligacion347)
        Me.TabPage1.Controls.Add(Me.txtClaveActividad0)
        Me.TabPage1.Controls.Add(Me.txtActividad0)
        Me.TabPage1.Controls.Add(Me.txtNombreEmpresa)
        Me.TabPage1.Controls.Add(Me.txtCifEmpresa)
        Me.TabPage1.Controls.Add(Me.txtEjercicio)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(942, 1044)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Página 1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.Color.White
        Me.TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox3.Enabled = False
        Me.TextBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox3.ForeColor = System.Drawing.Color.Black
        Me.TextBox3.Location = New System.Drawing.Point(529, 399)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(18, 13)
        Me.TextBox3.TabIndex = 42
        Me.TextBox3.Text = "X"
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.Black
        Me.TextBox2.Location = New System.Drawing.Point(529, 380)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(18, 13)
        Me.TextBox2.TabIndex = 42
        Me.TextBox2.Text = "X"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Black
        Me.TextBox1.Location = New System.Drawing.Point(529, 361)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(18, 13)
        Me.TextBox1.TabIndex = 42
        Me.TextBox1.Text = "X"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNombreRepresentante3
        '
        Me.txtNombreRepresentante3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNombreRepresentante3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombreRepresentante3.Location = New System.Drawing.Point(565, 947)
        Me.txtNombreRepresentante3.Name = "txtNombreRepresentante3"
        Me.txtNombreRepresentante3.Size = New System.Drawing.Size(210, 13)
        Me.txtNombreRepresentante3.TabIndex = 40
        Me.txtNombreRepresentante3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNombreRepresentante2
        '
        Me.txtNombreRepresentante2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNombreRepresentante2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombreRepresentante2.Location = New System.Drawing.Point(311, 947)
        Me.txtNombreRepresentante2.Name = "txtNombreRepresentante2"
        Me.txtNombreRepresentante2.Size = New System.Drawing.Size(210, 13)
        Me.txtNombreRepresentante2.TabIndex = 40
        Me.txtNombreRepresentante2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCifRepresentante3
        '
        Me.txtCifRepresentante3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCifRepresentante3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCifRepresentante3.Location = New System.Drawing.Point(573, 961)
        Me.txtCifRepresentante3.Name = "txtCifRepresentante3"
        Me.txtCifRepresentante3.Size = New System.Drawing.Size(202, 13)
        Me.txtCifRepresentante3.TabIndex = 40
        Me.txtCifRepresentante3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCifRepresentante2
        '
        Me.txtCifRepresentante2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCifRepresentante2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCifRepresentante2.Location = New System.Drawing.Point(318, 961)
        Me.txtCifRepresentante2.Name = "txtCifRepresentante2"
        Me.txtCifRepresentante2.Size = New System.Drawing.Size(202, 13)
        Me.txtCifRepresentante2.TabIndex = 40
        Me.txtCifRepresentante2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCifRepresentante1
        '
        Me.txtCifRepresentante1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCifRepresentante1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCifRepresentante1.Location = New System.Drawing.Point(66, 962)
        Me.txtCifRepresentante1.Name = "txtCifRepresentante1"
        Me.txtCifRepresentante1.Size = New System.Drawing.Size(202, 13)
        Me.txtCifRepresentante1.TabIndex = 40
        Me.txtCifRepresentante1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNombreRepresentante1
        '
        Me.txtNombreRepresentante1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNombreRepresentante1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombreRepresentante1.Location = New System.Drawing.Point(58, 948)
        Me.txtNombreRepresentante1.Name = "txtNombreRepresentante1"
        Me.txtNombreRepresentante1.Size = New System.Drawing.Size(210, 13)
        Me.txtNombreRepresentante1.TabIndex = 40
        Me.txtNombreRepresentante1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtEpigrafeActividad5
        '
        Me.txtEpigrafeActividad5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEpigrafeActividad5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEpigrafeActividad5.Location = New System.Drawing.Point(700, 578)
        Me.txtEpigrafeActividad5.Name = "txtEpigrafeActividad5"
        Me.txtEpigrafeActividad5.Size = New System.Drawing.Size(81, 13)
        Me.txtEpigrafeActividad5.TabIndex = 40
        Me.txtEpigrafeActividad5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClaveActividad5
        '
        Me.txtClaveActividad5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtClaveActividad5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveActividad5.Location = New System.Drawing.Point(659, 578)
        Me.txtClaveActividad5.Name = "txtClaveActividad5"
        Me.txtClaveActividad5.Size = New System.Drawing.Size(18, 13)
        Me.txtClaveActividad5.TabIndex = 40
        Me.txtClaveActividad5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtActividad5
        '
        Me.txtActividad5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtActividad5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActividad5.Location = New System.Drawing.Point(44, 579)
        Me.txtActividad5.Name = "txtActividad5"
        Me.txtActividad5.Size = New System.Drawing.Size(596, 13)
        Me.txtActividad5.TabIndex = 40
        '
        'txtEpigrafeActividad4
        '
        Me.txtEpigrafeActividad4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEpigrafeActividad4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEpigrafeActividad4.Location = New System.Drawing.Point(700, 561)
        Me.txtEpigrafeActividad4.Name = "txtEpigrafeActividad4"
        Me.txtEpigrafeActividad4.Size = New System.Drawing.Size(81, 13)
        Me.txtEpigrafeActividad4.TabIndex = 40
        Me.txtEpigrafeActividad4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClaveActividad4
        '
        Me.txtClaveActividad4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtClaveActividad4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveActividad4.Location = New System.Drawing.Point(659, 561)
        Me.txtClaveActividad4.Name = "txtClaveActividad4"
        Me.txtClaveActividad4.Size = New System.Drawing.Size(18, 13)
        Me.txtClaveActividad4.TabIndex = 40
        Me.txtClaveActividad4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtActividad4
        '
        Me.txtActividad4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtActividad4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActividad4.Location = New System.Drawing.Point(44, 562)
        Me.txtActividad4.Name = "txtActividad4"
        Me.txtActividad4.Size = New System.Drawing.Size(596, 13)
        Me.txtActividad4.TabIndex = 40
        '
        'txtEpigrafeActividad3
        '
        Me.txtEpigrafeActividad3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEpigrafeActividad3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEpigrafeActividad3.Location = New System.Drawing.Point(700, 545)
        Me.txtEpigrafeActividad3.Name = "txtEpigrafeActividad3"
        Me.txtEpigrafeActividad3.Size = New System.Drawing.Size(81, 13)
        Me.txtEpigrafeActividad3.TabIndex = 40
        Me.txtEpigrafeActividad3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClaveActividad3
        '
        Me.txtClaveActividad3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtClaveActividad3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveActividad3.Location = New System.Drawing.Point(659, 545)
        Me.txtClaveActividad3.Name = "txtClaveActividad3"
        Me.txtClaveActividad3.Size = New System.Drawing.Size(18, 13)
        Me.txtClaveActividad3.TabIndex = 40
        Me.txtClaveActividad3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtActividad3
        '
        Me.txtActividad3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtActividad3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActividad3.Location = New System.Drawing.Point(44, 546)
        Me.txtActividad3.Name = "txtActividad3"
        Me.txtActividad3.Size = New System.Drawing.Size(596, 13)
        Me.txtActividad3.TabIndex = 40
        '
        'txtEpigrafeActividad2
        '
        Me.txtEpigrafeActividad2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEpigrafeActividad2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEpigrafeActividad2.Location = New System.Drawing.Point(700, 529)
        Me.txtEpigrafeActividad2.Name = "txtEpigrafeActividad2"
        Me.txtEpigrafeActividad2.Size = New System.Drawing.Size(81, 13)
        Me.txtEpigrafeActividad2.TabIndex = 40
        Me.txtEpigrafeActividad2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClaveActividad2
        '
        Me.txtClaveActividad2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtClaveActividad2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveActividad2.Location = New System.Drawing.Point(659, 529)
        Me.txtClaveActividad2.Name = "txtClaveActividad2"
        Me.txtClaveActividad2.Size = New System.Drawing.Size(18, 13)
        Me.txtClaveActividad2.TabIndex = 40
        Me.txtClaveActividad2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtActividad2
        '
        Me.txtActividad2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtActividad2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActividad2.Location = New System.Drawing.Point(44, 530)
        Me.txtActividad2.Name = "txtActividad2"
        Me.txtActividad2.Size = New System.Drawing.Size(596, 13)
        Me.txtActividad2.TabIndex = 40
        '
        'txtEpigrafeActividad1
        '
        Me.txtEpigrafeActividad1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEpigrafeActividad1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEpigrafeActividad1.Location = New System.Drawing.Point(700, 512)
        Me.txtEpigrafeActividad1.Name = "txtEpigrafeActividad1"
        Me.txtEpigrafeActividad1.Size = New System.Drawing.Size(81, 13)
        Me.txtEpigrafeActividad1.TabIndex = 40
        Me.txtEpigrafeActividad1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClaveActividad1
        '
        Me.txtClaveActividad1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtClaveActividad1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveActividad1.Location = New System.Drawing.Point(659, 512)
        Me.txtClaveActividad1.Name = "txtClaveActividad1"
        Me.txtClaveActividad1.Size = New System.Drawing.Size(18, 13)
        Me.txtClaveActividad1.TabIndex = 40
        Me.txtClaveActividad1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtActividad1
        '
        Me.txtActividad1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtActividad1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActividad1.Location = New System.Drawing.Point(44, 513)
        Me.txtActividad1.Name = "txtActividad1"
        Me.txtActividad1.Size = New System.Drawing.Size(596, 13)
        Me.txtActividad1.TabIndex = 40
        '
        'txtEpigrafeActividad0
        '
        Me.txtEpigrafeActividad0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEpigrafeActividad0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEpigrafeActividad0.Location = New System.Drawing.Point(700, 480)
        Me.txtEpigrafeActividad0.Name = "txtEpigrafeActividad0"
        Me.txtEpigrafeActividad0.Size = New System.Drawing.Size(81, 13)
        Me.txtEpigrafeActividad0.TabIndex = 40
        Me.txtEpigrafeActividad0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtObligacion347
        '
        Me.txtObligacion347.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtObligacion347.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObligacion347.Location = New System.Drawing.Point(761, 600)
        Me.txtObligacion347.Name = "txtObligacion347"
        Me.txtObligacion347.Size = New System.Drawing.Size(18, 13)
        Me.txtObligacion347.TabIndex = 40
        Me.txtObligacion347.Text = "x"
        Me.txtObligacion347.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClaveActividad0
        '
        Me.txtClaveActividad0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtClaveActividad0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClaveActividad0.Location = New System.Drawing.Point(659, 480)
        Me.txtClaveActividad0.Name = "txtClaveActividad0"
        Me.txtClaveActividad0.Size = New System.Drawing.Size(18, 13)
        Me.txtClaveActividad0.TabIndex = 40
        Me.txtClaveActividad0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtActividad0
        '
        Me.txtActividad0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtActividad0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtActividad0.Location = New System.Drawing.Point(44, 481)
        Me.txtActividad0.Name = "txtActividad0"
        Me.txtActividad0.Size = New System.Drawing.Size(596, 13)
        Me.txtActividad0.TabIndex = 40
        '
        'txtNombreEmpresa
        '
        Me.txtNombreEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNombreEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombreEmpresa.Location = New System.Drawing.Point(44, 278)
        Me.txtNombreEmpresa.Name = "txtNombreEmpresa"
        Me.txtNombreEmpresa.Size = New System.Drawing.Size(737, 13)
        Me.txtNombreEmpresa.TabIndex = 40
        Me.txtNombreEmpresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCifEmpresa
        '
        Me.txtCifEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCifEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCifEmpresa.Location = New System.Drawing.Point(44, 247)
        Me.txtCifEmpresa.Name = "txtCifEmpresa"
        Me.txtCifEmpresa.Size = New System.Drawing.Size(151, 13)
        Me.txtCifEmpresa.TabIndex = 41
        Me.txtCifEmpresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtEjercicio
        '
        Me.txtEjercicio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEjercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEjercicio.Location = New System.Drawing.Point(488, 171)
        Me.txtEjercicio.Name = "txtEjercicio"
        Me.txtEjercicio.Size = New System.Drawing.Size(67, 13)
        Me.txtEjercicio.TabIndex = 39
        Me.txtEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.modelo390_1
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtCasilla47)
        Me.TabPage2.Controls.Add(Me.txtCasilla44)
        Me.TabPage2.Controls.Add(Me.txtCasilla602)
        Me.TabPage2.Controls.Add(Me.txtCasilla43)
        Me.TabPage2.Controls.Add(Me.txtCasilla601)
        Me.TabPage2.Controls.Add(Me.txtCasilla599)
        Me.TabPage2.Controls.Add(Me.txtCasilla600)
        Me.TabPage2.Controls.Add(Me.txtCasilla36)
        Me.TabPage2.Controls.Add(Me.txtCasilla35)
        Me.TabPage2.Controls.Add(Me.txtCasilla30)
        Me.TabPage2.Controls.Add(Me.txtCasilla34)
        Me.TabPage2.Controls.Add(Me.txtCasilla28)
        Me.TabPage2.Controls.Add(Me.txtCasilla552)
        Me.TabPage2.Controls.Add(Me.txtCasilla26)
        Me.TabPage2.Controls.Add(Me.txtCasilla06)
        Me.TabPage2.Controls.Add(Me.txtCasilla29)
        Me.TabPage2.Controls.Add(Me.txtCasilla33)
        Me.TabPage2.Controls.Add(Me.txtCasilla27)
        Me.TabPage2.Controls.Add(Me.txtCasilla551)
        Me.TabPage2.Controls.Add(Me.txtCasilla25)
        Me.TabPage2.Controls.Add(Me.txtCasilla05)
        Me.TabPage2.Controls.Add(Me.txtCasilla548)
        Me.TabPage2.Controls.Add(Me.txtCasilla24)
        Me.TabPage2.Controls.Add(Me.txtCasilla04)
        Me.TabPage2.Controls.Add(Me.txtCasilla547)
        Me.TabPage2.Controls.Add(Me.txtCasilla23)
        Me.TabPage2.Controls.Add(Me.txtCasilla03)
        Me.TabPage2.Controls.Add(Me.txtCasilla546)
        Me.TabPage2.Controls.Add(Me.txtCasilla22)
        Me.TabPage2.Controls.Add(Me.txtCasilla02)
        Me.TabPage2.Controls.Add(Me.txtCasilla545)
        Me.TabPage2.Controls.Add(Me.txtCasilla21)
        Me.TabPage2.Controls.Add(Me.txtCasilla01)
        Me.TabPage2.Controls.Add(Me.txtNombreEmpresa2)
        Me.TabPage2.Controls.Add(Me.txtCifEmpresa2)
        Me.TabPage2.Controls.Add(Me.PictureBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(942, 1044)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Página 2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtCasilla47
        '
        Me.txtCasilla47.BackColor = System.Drawing.Color.White
        Me.txtCasilla47.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla47.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla47.Location = New System.Drawing.Point(599, 914)
        Me.txtCasilla47.Name = "txtCasilla47"
        Me.txtCasilla47.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla47.TabIndex = 55
        Me.txtCasilla47.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla44
        '
        Me.txtCasilla44.BackColor = System.Drawing.Color.White
        Me.txtCasilla44.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla44.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla44.Location = New System.Drawing.Point(599, 844)
        Me.txtCasilla44.Name = "txtCasilla44"
        Me.txtCasilla44.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla44.TabIndex = 55
        Me.txtCasilla44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla602
        '
        Me.txtCasilla602.BackColor = System.Drawing.Color.White
        Me.txtCasilla602.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla602.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla602.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla602.Location = New System.Drawing.Point(599, 792)
        Me.txtCasilla602.Name = "txtCasilla602"
        Me.txtCasilla602.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla602.TabIndex = 55
        Me.txtCasilla602.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla43
        '
        Me.txtCasilla43.BackColor = System.Drawing.Color.White
        Me.txtCasilla43.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla43.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla43.Location = New System.Drawing.Point(375, 844)
        Me.txtCasilla43.Name = "txtCasilla43"
        Me.txtCasilla43.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla43.TabIndex = 56
        Me.txtCasilla43.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla601
        '
        Me.txtCasilla601.BackColor = System.Drawing.Color.White
        Me.txtCasilla601.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla601.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla601.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla601.Location = New System.Drawing.Point(375, 792)
        Me.txtCasilla601.Name = "txtCasilla601"
        Me.txtCasilla601.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla601.TabIndex = 56
        Me.txtCasilla601.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla599
        '
        Me.txtCasilla599.BackColor = System.Drawing.Color.White
        Me.txtCasilla599.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla599.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla599.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla599.Location = New System.Drawing.Point(375, 774)
        Me.txtCasilla599.Name = "txtCasilla599"
        Me.txtCasilla599.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla599.TabIndex = 57
        Me.txtCasilla599.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla600
        '
        Me.txtCasilla600.BackColor = System.Drawing.Color.White
        Me.txtCasilla600.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla600.Enabled = False
        Me.txtCasilla600.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla600.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla600.Location = New System.Drawing.Point(599, 774)
        Me.txtCasilla600.Name = "txtCasilla600"
        Me.txtCasilla600.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla600.TabIndex = 58
        Me.txtCasilla600.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla36
        '
        Me.txtCasilla36.BackColor = System.Drawing.Color.White
        Me.txtCasilla36.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla36.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla36.Location = New System.Drawing.Point(599, 757)
        Me.txtCasilla36.Name = "txtCasilla36"
        Me.txtCasilla36.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla36.TabIndex = 59
        Me.txtCasilla36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla35
        '
        Me.txtCasilla35.BackColor = System.Drawing.Color.White
        Me.txtCasilla35.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla35.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla35.Location = New System.Drawing.Point(375, 757)
        Me.txtCasilla35.Name = "txtCasilla35"
        Me.txtCasilla35.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla35.TabIndex = 60
        Me.txtCasilla35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla30
        '
        Me.txtCasilla30.BackColor = System.Drawing.Color.White
        Me.txtCasilla30.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla30.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla30.Location = New System.Drawing.Point(599, 619)
        Me.txtCasilla30.Name = "txtCasilla30"
        Me.txtCasilla30.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla30.TabIndex = 49
        Me.txtCasilla30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla34
        '
        Me.txtCasilla34.BackColor = System.Drawing.Color.White
        Me.txtCasilla34.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla34.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla34.Location = New System.Drawing.Point(599, 723)
        Me.txtCasilla34.Name = "txtCasilla34"
        Me.txtCasilla34.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla34.TabIndex = 49
        Me.txtCasilla34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla28
        '
        Me.txtCasilla28.BackColor = System.Drawing.Color.White
        Me.txtCasilla28.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla28.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla28.Location = New System.Drawing.Point(599, 584)
        Me.txtCasilla28.Name = "txtCasilla28"
        Me.txtCasilla28.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla28.TabIndex = 49
        Me.txtCasilla28.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla552
        '
        Me.txtCasilla552.BackColor = System.Drawing.Color.White
        Me.txtCasilla552.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla552.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla552.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla552.Location = New System.Drawing.Point(599, 552)
        Me.txtCasilla552.Name = "txtCasilla552"
        Me.txtCasilla552.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla552.TabIndex = 49
        Me.txtCasilla552.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla26
        '
        Me.txtCasilla26.BackColor = System.Drawing.Color.White
        Me.txtCasilla26.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla26.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla26.Location = New System.Drawing.Point(599, 487)
        Me.txtCasilla26.Name = "txtCasilla26"
        Me.txtCasilla26.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla26.TabIndex = 49
        Me.txtCasilla26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla06
        '
        Me.txtCasilla06.BackColor = System.Drawing.Color.White
        Me.txtCasilla06.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla06.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla06.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla06.Location = New System.Drawing.Point(599, 195)
        Me.txtCasilla06.Name = "txtCasilla06"
        Me.txtCasilla06.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla06.TabIndex = 49
        Me.txtCasilla06.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla29
        '
        Me.txtCasilla29.BackColor = System.Drawing.Color.White
        Me.txtCasilla29.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla29.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla29.Location = New System.Drawing.Point(375, 619)
        Me.txtCasilla29.Name = "txtCasilla29"
        Me.txtCasilla29.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla29.TabIndex = 50
        Me.txtCasilla29.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla33
        '
        Me.txtCasilla33.BackColor = System.Drawing.Color.White
        Me.txtCasilla33.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla33.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla33.Location = New System.Drawing.Point(375, 723)
        Me.txtCasilla33.Name = "txtCasilla33"
        Me.txtCasilla33.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla33.TabIndex = 50
        Me.txtCasilla33.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla27
        '
        Me.txtCasilla27.BackColor = System.Drawing.Color.White
        Me.txtCasilla27.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla27.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla27.Location = New System.Drawing.Point(375, 584)
        Me.txtCasilla27.Name = "txtCasilla27"
        Me.txtCasilla27.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla27.TabIndex = 50
        Me.txtCasilla27.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla551
        '
        Me.txtCasilla551.BackColor = System.Drawing.Color.White
        Me.txtCasilla551.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla551.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla551.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla551.Location = New System.Drawing.Point(375, 552)
        Me.txtCasilla551.Name = "txtCasilla551"
        Me.txtCasilla551.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla551.TabIndex = 50
        Me.txtCasilla551.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla25
        '
        Me.txtCasilla25.BackColor = System.Drawing.Color.White
        Me.txtCasilla25.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla25.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla25.Location = New System.Drawing.Point(375, 487)
        Me.txtCasilla25.Name = "txtCasilla25"
        Me.txtCasilla25.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla25.TabIndex = 50
        Me.txtCasilla25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla05
        '
        Me.txtCasilla05.BackColor = System.Drawing.Color.White
        Me.txtCasilla05.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla05.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla05.Location = New System.Drawing.Point(375, 195)
        Me.txtCasilla05.Name = "txtCasilla05"
        Me.txtCasilla05.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla05.TabIndex = 50
        Me.txtCasilla05.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla548
        '
        Me.txtCasilla548.BackColor = System.Drawing.Color.White
        Me.txtCasilla548.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla548.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla548.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla548.Location = New System.Drawing.Point(599, 535)
        Me.txtCasilla548.Name = "txtCasilla548"
        Me.txtCasilla548.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla548.TabIndex = 51
        Me.txtCasilla548.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla24
        '
        Me.txtCasilla24.BackColor = System.Drawing.Color.White
        Me.txtCasilla24.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla24.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla24.Location = New System.Drawing.Point(599, 470)
        Me.txtCasilla24.Name = "txtCasilla24"
        Me.txtCasilla24.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla24.TabIndex = 51
        Me.txtCasilla24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla04
        '
        Me.txtCasilla04.BackColor = System.Drawing.Color.White
        Me.txtCasilla04.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla04.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla04.Location = New System.Drawing.Point(599, 178)
        Me.txtCasilla04.Name = "txtCasilla04"
        Me.txtCasilla04.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla04.TabIndex = 51
        Me.txtCasilla04.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla547
        '
        Me.txtCasilla547.BackColor = System.Drawing.Color.White
        Me.txtCasilla547.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla547.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla547.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla547.Location = New System.Drawing.Point(375, 535)
        Me.txtCasilla547.Name = "txtCasilla547"
        Me.txtCasilla547.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla547.TabIndex = 52
        Me.txtCasilla547.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla23
        '
        Me.txtCasilla23.BackColor = System.Drawing.Color.White
        Me.txtCasilla23.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla23.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla23.Location = New System.Drawing.Point(375, 470)
        Me.txtCasilla23.Name = "txtCasilla23"
        Me.txtCasilla23.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla23.TabIndex = 52
        Me.txtCasilla23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla03
        '
        Me.txtCasilla03.BackColor = System.Drawing.Color.White
        Me.txtCasilla03.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla03.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla03.Location = New System.Drawing.Point(375, 178)
        Me.txtCasilla03.Name = "txtCasilla03"
        Me.txtCasilla03.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla03.TabIndex = 52
        Me.txtCasilla03.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla546
        '
        Me.txtCasilla546.BackColor = System.Drawing.Color.White
        Me.txtCasilla546.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla546.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla546.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla546.Location = New System.Drawing.Point(599, 518)
        Me.txtCasilla546.Name = "txtCasilla546"
        Me.txtCasilla546.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla546.TabIndex = 53
        Me.txtCasilla546.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla22
        '
        Me.txtCasilla22.BackColor = System.Drawing.Color.White
        Me.txtCasilla22.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla22.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla22.Location = New System.Drawing.Point(599, 453)
        Me.txtCasilla22.Name = "txtCasilla22"
        Me.txtCasilla22.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla22.TabIndex = 53
        Me.txtCasilla22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla02
        '
        Me.txtCasilla02.BackColor = System.Drawing.Color.White
        Me.txtCasilla02.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla02.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla02.Location = New System.Drawing.Point(599, 161)
        Me.txtCasilla02.Name = "txtCasilla02"
        Me.txtCasilla02.Size = New System.Drawing.Size(157, 13)
        Me.txtCasilla02.TabIndex = 53
        Me.txtCasilla02.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla545
        '
        Me.txtCasilla545.BackColor = System.Drawing.Color.White
        Me.txtCasilla545.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla545.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla545.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla545.Location = New System.Drawing.Point(375, 518)
        Me.txtCasilla545.Name = "txtCasilla545"
        Me.txtCasilla545.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla545.TabIndex = 54
        Me.txtCasilla545.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla21
        '
        Me.txtCasilla21.BackColor = System.Drawing.Color.White
        Me.txtCasilla21.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla21.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla21.Location = New System.Drawing.Point(375, 453)
        Me.txtCasilla21.Name = "txtCasilla21"
        Me.txtCasilla21.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla21.TabIndex = 54
        Me.txtCasilla21.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla01
        '
        Me.txtCasilla01.BackColor = System.Drawing.Color.White
        Me.txtCasilla01.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla01.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla01.Location = New System.Drawing.Point(375, 161)
        Me.txtCasilla01.Name = "txtCasilla01"
        Me.txtCasilla01.Size = New System.Drawing.Size(118, 13)
        Me.txtCasilla01.TabIndex = 54
        Me.txtCasilla01.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNombreEmpresa2
        '
        Me.txtNombreEmpresa2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNombreEmpresa2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombreEmpresa2.Location = New System.Drawing.Point(223, 64)
        Me.txtNombreEmpresa2.Name = "txtNombreEmpresa2"
        Me.txtNombreEmpresa2.Size = New System.Drawing.Size(448, 13)
        Me.txtNombreEmpresa2.TabIndex = 42
        Me.txtNombreEmpresa2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCifEmpresa2
        '
        Me.txtCifEmpresa2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCifEmpresa2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCifEmpresa2.Location = New System.Drawing.Point(55, 64)
        Me.txtCifEmpresa2.Name = "txtCifEmpresa2"
        Me.txtCifEmpresa2.Size = New System.Drawing.Size(148, 13)
        Me.txtCifEmpresa2.TabIndex = 43
        Me.txtCifEmpresa2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.modelo390_2
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtcasilla49)
        Me.TabPage3.Controls.Add(Me.txtcasilla51)
        Me.TabPage3.Controls.Add(Me.txtcasilla614)
        Me.TabPage3.Controls.Add(Me.txtcasilla598)
        Me.TabPage3.Controls.Add(Me.txtcasilla59)
        Me.TabPage3.Controls.Add(Me.txtcasilla57)
        Me.TabPage3.Controls.Add(Me.txtcasilla638)
        Me.TabPage3.Controls.Add(Me.txtcasilla634)
        Me.TabPage3.Controls.Add(Me.txtcasilla630)
        Me.TabPage3.Controls.Add(Me.txtcasilla606)
        Me.TabPage3.Controls.Add(Me.txtcasilla48)
        Me.TabPage3.Controls.Add(Me.txtcasilla50)
        Me.TabPage3.Controls.Add(Me.txtcasilla613)
        Me.TabPage3.Controls.Add(Me.txtcasilla612)
        Me.TabPage3.Controls.Add(Me.txtcasilla597)
        Me.TabPage3.Controls.Add(Me.txtcasilla58)
        Me.TabPage3.Controls.Add(Me.txtcasilla56)
        Me.TabPage3.Controls.Add(Me.txtcasilla637)
        Me.TabPage3.Controls.Add(Me.txtcasilla633)
        Me.TabPage3.Controls.Add(Me.txtcasilla629)
        Me.TabPage3.Controls.Add(Me.txtcasilla636)
        Me.TabPage3.Controls.Add(Me.txtcasilla632)
        Me.TabPage3.Controls.Add(Me.txtcasilla605)
        Me.TabPage3.Controls.Add(Me.txtcasilla628)
        Me.TabPage3.Controls.Add(Me.txtcasilla611)
        Me.TabPage3.Controls.Add(Me.txtcasilla635)
        Me.TabPage3.Controls.Add(Me.txtcasilla631)
        Me.TabPage3.Controls.Add(Me.txtcasilla604)
        Me.TabPage3.Controls.Add(Me.txtcasilla627)
        Me.TabPage3.Controls.Add(Me.txtcasilla197)
        Me.TabPage3.Controls.Add(Me.txtcasilla588)
        Me.TabPage3.Controls.Add(Me.txtcasilla221)
        Me.TabPage3.Controls.Add(Me.txtcasilla603)
        Me.TabPage3.Controls.Add(Me.txtcasilla215)
        Me.TabPage3.Controls.Add(Me.txtcasilla587)
        Me.TabPage3.Controls.Add(Me.txtcasilla220)
        Me.TabPage3.Controls.Add(Me.txtcasilla196)
        Me.TabPage3.Controls.Add(Me.txtcasilla214)
        Me.TabPage3.Controls.Add(Me.txtcasilla191)
        Me.TabPage3.Controls.Add(Me.txtcasilla190)
        Me.TabPage3.Controls.Add(Me.PictureBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(942, 1044)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Página 3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtcasilla49
        '
        Me.txtcasilla49.BackColor = System.Drawing.Color.White
        Me.txtcasilla49.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla49.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla49.Location = New System.Drawing.Point(605, 192)
        Me.txtcasilla49.Name = "txtcasilla49"
        Me.txtcasilla49.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla49.TabIndex = 55
        Me.txtcasilla49.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla51
        '
        Me.txtcasilla51.BackColor = System.Drawing.Color.White
        Me.txtcasilla51.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla51.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla51.Location = New System.Drawing.Point(605, 387)
        Me.txtcasilla51.Name = "txtcasilla51"
        Me.txtcasilla51.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla51.TabIndex = 55
        Me.txtcasilla51.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla614
        '
        Me.txtcasilla614.BackColor = System.Drawing.Color.White
        Me.txtcasilla614.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla614.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla614.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla614.Location = New System.Drawing.Point(605, 352)
        Me.txtcasilla614.Name = "txtcasilla614"
        Me.txtcasilla614.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla614.TabIndex = 55
        Me.txtcasilla614.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla598
        '
        Me.txtcasilla598.BackColor = System.Drawing.Color.White
        Me.txtcasilla598.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla598.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla598.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla598.Location = New System.Drawing.Point(605, 961)
        Me.txtcasilla598.Name = "txtcasilla598"
        Me.txtcasilla598.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla598.TabIndex = 55
        Me.txtcasilla598.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla59
        '
        Me.txtcasilla59.BackColor = System.Drawing.Color.White
        Me.txtcasilla59.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla59.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla59.Location = New System.Drawing.Point(605, 867)
        Me.txtcasilla59.Name = "txtcasilla59"
        Me.txtcasilla59.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla59.TabIndex = 55
        Me.txtcasilla59.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla57
        '
        Me.txtcasilla57.BackColor = System.Drawing.Color.White
        Me.txtcasilla57.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla57.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla57.Location = New System.Drawing.Point(605, 773)
        Me.txtcasilla57.Name = "txtcasilla57"
        Me.txtcasilla57.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla57.TabIndex = 55
        Me.txtcasilla57.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla638
        '
        Me.txtcasilla638.BackColor = System.Drawing.Color.White
        Me.txtcasilla638.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla638.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla638.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla638.Location = New System.Drawing.Point(605, 931)
        Me.txtcasilla638.Name = "txtcasilla638"
        Me.txtcasilla638.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla638.TabIndex = 55
        Me.txtcasilla638.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla634
        '
        Me.txtcasilla634.BackColor = System.Drawing.Color.White
        Me.txtcasilla634.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla634.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla634.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla634.Location = New System.Drawing.Point(605, 836)
        Me.txtcasilla634.Name = "txtcasilla634"
        Me.txtcasilla634.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla634.TabIndex = 55
        Me.txtcasilla634.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla630
        '
        Me.txtcasilla630.BackColor = System.Drawing.Color.White
        Me.txtcasilla630.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla630.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla630.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla630.Location = New System.Drawing.Point(605, 742)
        Me.txtcasilla630.Name = "txtcasilla630"
        Me.txtcasilla630.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla630.TabIndex = 55
        Me.txtcasilla630.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla606
        '
        Me.txtcasilla606.BackColor = System.Drawing.Color.White
        Me.txtcasilla606.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla606.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla606.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla606.Location = New System.Drawing.Point(605, 166)
        Me.txtcasilla606.Name = "txtcasilla606"
        Me.txtcasilla606.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla606.TabIndex = 55
        Me.txtcasilla606.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla48
        '
        Me.txtcasilla48.BackColor = System.Drawing.Color.White
        Me.txtcasilla48.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla48.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla48.Location = New System.Drawing.Point(381, 192)
        Me.txtcasilla48.Name = "txtcasilla48"
        Me.txtcasilla48.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla48.TabIndex = 56
        Me.txtcasilla48.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla50
        '
        Me.txtcasilla50.BackColor = System.Drawing.Color.White
        Me.txtcasilla50.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla50.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla50.Location = New System.Drawing.Point(381, 387)
        Me.txtcasilla50.Name = "txtcasilla50"
        Me.txtcasilla50.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla50.TabIndex = 56
        Me.txtcasilla50.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla613
        '
        Me.txtcasilla613.BackColor = System.Drawing.Color.White
        Me.txtcasilla613.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla613.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla613.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla613.Location = New System.Drawing.Point(381, 352)
        Me.txtcasilla613.Name = "txtcasilla613"
        Me.txtcasilla613.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla613.TabIndex = 56
        Me.txtcasilla613.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla612
        '
        Me.txtcasilla612.BackColor = System.Drawing.Color.White
        Me.txtcasilla612.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla612.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla612.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla612.Location = New System.Drawing.Point(605, 336)
        Me.txtcasilla612.Name = "txtcasilla612"
        Me.txtcasilla612.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla612.TabIndex = 57
        Me.txtcasilla612.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla597
        '
        Me.txtcasilla597.BackColor = System.Drawing.Color.White
        Me.txtcasilla597.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla597.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla597.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla597.Location = New System.Drawing.Point(381, 961)
        Me.txtcasilla597.Name = "txtcasilla597"
        Me.txtcasilla597.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla597.TabIndex = 56
        Me.txtcasilla597.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla58
        '
        Me.txtcasilla58.BackColor = System.Drawing.Color.White
        Me.txtcasilla58.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla58.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla58.Location = New System.Drawing.Point(381, 867)
        Me.txtcasilla58.Name = "txtcasilla58"
        Me.txtcasilla58.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla58.TabIndex = 56
        Me.txtcasilla58.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla56
        '
        Me.txtcasilla56.BackColor = System.Drawing.Color.White
        Me.txtcasilla56.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla56.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla56.Location = New System.Drawing.Point(381, 773)
        Me.txtcasilla56.Name = "txtcasilla56"
        Me.txtcasilla56.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla56.TabIndex = 56
        Me.txtcasilla56.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla637
        '
        Me.txtcasilla637.BackColor = System.Drawing.Color.White
        Me.txtcasilla637.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla637.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla637.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla637.Location = New System.Drawing.Point(381, 931)
        Me.txtcasilla637.Name = "txtcasilla637"
        Me.txtcasilla637.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla637.TabIndex = 56
        Me.txtcasilla637.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla633
        '
        Me.txtcasilla633.BackColor = System.Drawing.Color.White
        Me.txtcasilla633.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla633.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla633.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla633.Location = New System.Drawing.Point(381, 836)
        Me.txtcasilla633.Name = "txtcasilla633"
        Me.txtcasilla633.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla633.TabIndex = 56
        Me.txtcasilla633.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla629
        '
        Me.txtcasilla629.BackColor = System.Drawing.Color.White
        Me.txtcasilla629.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla629.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla629.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla629.Location = New System.Drawing.Point(381, 742)
        Me.txtcasilla629.Name = "txtcasilla629"
        Me.txtcasilla629.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla629.TabIndex = 56
        Me.txtcasilla629.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla636
        '
        Me.txtcasilla636.BackColor = System.Drawing.Color.White
        Me.txtcasilla636.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla636.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla636.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla636.Location = New System.Drawing.Point(605, 915)
        Me.txtcasilla636.Name = "txtcasilla636"
        Me.txtcasilla636.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla636.TabIndex = 57
        Me.txtcasilla636.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla632
        '
        Me.txtcasilla632.BackColor = System.Drawing.Color.White
        Me.txtcasilla632.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla632.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla632.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla632.Location = New System.Drawing.Point(605, 819)
        Me.txtcasilla632.Name = "txtcasilla632"
        Me.txtcasilla632.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla632.TabIndex = 57
        Me.txtcasilla632.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla605
        '
        Me.txtcasilla605.BackColor = System.Drawing.Color.White
        Me.txtcasilla605.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla605.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla605.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla605.Location = New System.Drawing.Point(381, 166)
        Me.txtcasilla605.Name = "txtcasilla605"
        Me.txtcasilla605.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla605.TabIndex = 56
        Me.txtcasilla605.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla628
        '
        Me.txtcasilla628.BackColor = System.Drawing.Color.White
        Me.txtcasilla628.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla628.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla628.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla628.Location = New System.Drawing.Point(605, 726)
        Me.txtcasilla628.Name = "txtcasilla628"
        Me.txtcasilla628.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla628.TabIndex = 57
        Me.txtcasilla628.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla611
        '
        Me.txtcasilla611.BackColor = System.Drawing.Color.White
        Me.txtcasilla611.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla611.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla611.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla611.Location = New System.Drawing.Point(381, 336)
        Me.txtcasilla611.Name = "txtcasilla611"
        Me.txtcasilla611.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla611.TabIndex = 58
        Me.txtcasilla611.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla635
        '
        Me.txtcasilla635.BackColor = System.Drawing.Color.White
        Me.txtcasilla635.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla635.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla635.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla635.Location = New System.Drawing.Point(381, 915)
        Me.txtcasilla635.Name = "txtcasilla635"
        Me.txtcasilla635.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla635.TabIndex = 58
        Me.txtcasilla635.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla631
        '
        Me.txtcasilla631.BackColor = System.Drawing.Color.White
        Me.txtcasilla631.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla631.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla631.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla631.Location = New System.Drawing.Point(381, 819)
        Me.txtcasilla631.Name = "txtcasilla631"
        Me.txtcasilla631.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla631.TabIndex = 58
        Me.txtcasilla631.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla604
        '
        Me.txtcasilla604.BackColor = System.Drawing.Color.White
        Me.txtcasilla604.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla604.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla604.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla604.Location = New System.Drawing.Point(605, 149)
        Me.txtcasilla604.Name = "txtcasilla604"
        Me.txtcasilla604.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla604.TabIndex = 57
        Me.txtcasilla604.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla627
        '
        Me.txtcasilla627.BackColor = System.Drawing.Color.White
        Me.txtcasilla627.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla627.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla627.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla627.Location = New System.Drawing.Point(381, 726)
        Me.txtcasilla627.Name = "txtcasilla627"
        Me.txtcasilla627.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla627.TabIndex = 58
        Me.txtcasilla627.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla197
        '
        Me.txtcasilla197.BackColor = System.Drawing.Color.White
        Me.txtcasilla197.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla197.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla197.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla197.Location = New System.Drawing.Point(605, 319)
        Me.txtcasilla197.Name = "txtcasilla197"
        Me.txtcasilla197.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla197.TabIndex = 59
        Me.txtcasilla197.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla588
        '
        Me.txtcasilla588.BackColor = System.Drawing.Color.White
        Me.txtcasilla588.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla588.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla588.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla588.Location = New System.Drawing.Point(605, 898)
        Me.txtcasilla588.Name = "txtcasilla588"
        Me.txtcasilla588.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla588.TabIndex = 59
        Me.txtcasilla588.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla221
        '
        Me.txtcasilla221.BackColor = System.Drawing.Color.White
        Me.txtcasilla221.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla221.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla221.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla221.Location = New System.Drawing.Point(605, 802)
        Me.txtcasilla221.Name = "txtcasilla221"
        Me.txtcasilla221.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla221.TabIndex = 59
        Me.txtcasilla221.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla603
        '
        Me.txtcasilla603.BackColor = System.Drawing.Color.White
        Me.txtcasilla603.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla603.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla603.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla603.Location = New System.Drawing.Point(381, 149)
        Me.txtcasilla603.Name = "txtcasilla603"
        Me.txtcasilla603.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla603.TabIndex = 58
        Me.txtcasilla603.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla215
        '
        Me.txtcasilla215.BackColor = System.Drawing.Color.White
        Me.txtcasilla215.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla215.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla215.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla215.Location = New System.Drawing.Point(605, 709)
        Me.txtcasilla215.Name = "txtcasilla215"
        Me.txtcasilla215.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla215.TabIndex = 59
        Me.txtcasilla215.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla587
        '
        Me.txtcasilla587.BackColor = System.Drawing.Color.White
        Me.txtcasilla587.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla587.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla587.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla587.Location = New System.Drawing.Point(381, 898)
        Me.txtcasilla587.Name = "txtcasilla587"
        Me.txtcasilla587.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla587.TabIndex = 60
        Me.txtcasilla587.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla220
        '
        Me.txtcasilla220.BackColor = System.Drawing.Color.White
        Me.txtcasilla220.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla220.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla220.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla220.Location = New System.Drawing.Point(381, 802)
        Me.txtcasilla220.Name = "txtcasilla220"
        Me.txtcasilla220.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla220.TabIndex = 60
        Me.txtcasilla220.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla196
        '
        Me.txtcasilla196.BackColor = System.Drawing.Color.White
        Me.txtcasilla196.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla196.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla196.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla196.Location = New System.Drawing.Point(381, 319)
        Me.txtcasilla196.Name = "txtcasilla196"
        Me.txtcasilla196.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla196.TabIndex = 60
        Me.txtcasilla196.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla214
        '
        Me.txtcasilla214.BackColor = System.Drawing.Color.White
        Me.txtcasilla214.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla214.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla214.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla214.Location = New System.Drawing.Point(381, 709)
        Me.txtcasilla214.Name = "txtcasilla214"
        Me.txtcasilla214.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla214.TabIndex = 60
        Me.txtcasilla214.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla191
        '
        Me.txtcasilla191.BackColor = System.Drawing.Color.White
        Me.txtcasilla191.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla191.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla191.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla191.Location = New System.Drawing.Point(605, 132)
        Me.txtcasilla191.Name = "txtcasilla191"
        Me.txtcasilla191.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla191.TabIndex = 59
        Me.txtcasilla191.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla190
        '
        Me.txtcasilla190.BackColor = System.Drawing.Color.White
        Me.txtcasilla190.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla190.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla190.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla190.Location = New System.Drawing.Point(381, 132)
        Me.txtcasilla190.Name = "txtcasilla190"
        Me.txtcasilla190.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla190.TabIndex = 60
        Me.txtcasilla190.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.modelo390_3
        Me.PictureBox3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 3
        Me.PictureBox3.TabStop = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtcasilla65)
        Me.TabPage4.Controls.Add(Me.txtcasilla64)
        Me.TabPage4.Controls.Add(Me.txtcasilla62)
        Me.TabPage4.Controls.Add(Me.txtcasilla639)
        Me.TabPage4.Controls.Add(Me.PictureBox4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(942, 1044)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Página 4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'txtcasilla65
        '
        Me.txtcasilla65.BackColor = System.Drawing.Color.White
        Me.txtcasilla65.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla65.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla65.Location = New System.Drawing.Point(599, 382)
        Me.txtcasilla65.Name = "txtcasilla65"
        Me.txtcasilla65.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla65.TabIndex = 57
        Me.txtcasilla65.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla64
        '
        Me.txtcasilla64.BackColor = System.Drawing.Color.White
        Me.txtcasilla64.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla64.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla64.Location = New System.Drawing.Point(599, 346)
        Me.txtcasilla64.Name = "txtcasilla64"
        Me.txtcasilla64.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla64.TabIndex = 57
        Me.txtcasilla64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla62
        '
        Me.txtcasilla62.BackColor = System.Drawing.Color.White
        Me.txtcasilla62.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla62.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla62.Location = New System.Drawing.Point(599, 212)
        Me.txtcasilla62.Name = "txtcasilla62"
        Me.txtcasilla62.Size = New System.Drawing.Size(157, 13)
        Me.txtcasilla62.TabIndex = 57
        Me.txtcasilla62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla639
        '
        Me.txtcasilla639.BackColor = System.Drawing.Color.White
        Me.txtcasilla639.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla639.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla639.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla639.Location = New System.Drawing.Point(375, 212)
        Me.txtcasilla639.Name = "txtcasilla639"
        Me.txtcasilla639.Size = New System.Drawing.Size(118, 13)
        Me.txtcasilla639.TabIndex = 58
        Me.txtcasilla639.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.modelo390_4
        Me.PictureBox4.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 4
        Me.PictureBox4.TabStop = False
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.PictureBox5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(942, 1044)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Página 5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = My.Resources.Resources.modelo390_5
        Me.PictureBox5.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox5.TabIndex = 4
        Me.PictureBox5.TabStop = False
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.txtcasilla108)
        Me.TabPage6.Controls.Add(Me.txtcasilla104)
        Me.TabPage6.Controls.Add(Me.txtcasilla105)
        Me.TabPage6.Controls.Add(Me.txtcasilla110)
        Me.TabPage6.Controls.Add(Me.txtcasilla103)
        Me.TabPage6.Controls.Add(Me.txtcasilla99)
        Me.TabPage6.Controls.Add(Me.txtcasilla662)
        Me.TabPage6.Controls.Add(Me.txtcasilla98)
        Me.TabPage6.Controls.Add(Me.txtcasilla97)
        Me.TabPage6.Controls.Add(Me.txtcasilla95)
        Me.TabPage6.Controls.Add(Me.txtcasilla86)
        Me.TabPage6.Controls.Add(Me.txtcasilla85)
        Me.TabPage6.Controls.Add(Me.txtcasilla84)
        Me.TabPage6.Controls.Add(Me.PictureBox6)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(942, 1044)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Página 6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'txtcasilla108
        '
        Me.txtcasilla108.BackColor = System.Drawing.Color.White
        Me.txtcasilla108.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla108.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla108.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla108.Location = New System.Drawing.Point(602, 979)
        Me.txtcasilla108.Name = "txtcasilla108"
        Me.txtcasilla108.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla108.TabIndex = 58
        Me.txtcasilla108.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla104
        '
        Me.txtcasilla104.BackColor = System.Drawing.Color.White
        Me.txtcasilla104.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla104.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla104.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla104.Location = New System.Drawing.Point(602, 739)
        Me.txtcasilla104.Name = "txtcasilla104"
        Me.txtcasilla104.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla104.TabIndex = 58
        Me.txtcasilla104.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla105
        '
        Me.txtcasilla105.BackColor = System.Drawing.Color.White
        Me.txtcasilla105.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla105.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla105.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla105.Location = New System.Drawing.Point(602, 760)
        Me.txtcasilla105.Name = "txtcasilla105"
        Me.txtcasilla105.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla105.TabIndex = 58
        Me.txtcasilla105.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla110
        '
        Me.txtcasilla110.BackColor = System.Drawing.Color.White
        Me.txtcasilla110.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla110.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla110.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla110.Location = New System.Drawing.Point(602, 782)
        Me.txtcasilla110.Name = "txtcasilla110"
        Me.txtcasilla110.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla110.TabIndex = 58
        Me.txtcasilla110.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla103
        '
        Me.txtcasilla103.BackColor = System.Drawing.Color.White
        Me.txtcasilla103.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla103.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla103.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla103.Location = New System.Drawing.Point(602, 716)
        Me.txtcasilla103.Name = "txtcasilla103"
        Me.txtcasilla103.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla103.TabIndex = 58
        Me.txtcasilla103.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla99
        '
        Me.txtcasilla99.BackColor = System.Drawing.Color.White
        Me.txtcasilla99.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla99.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla99.Location = New System.Drawing.Point(602, 671)
        Me.txtcasilla99.Name = "txtcasilla99"
        Me.txtcasilla99.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla99.TabIndex = 58
        Me.txtcasilla99.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla662
        '
        Me.txtcasilla662.BackColor = System.Drawing.Color.White
        Me.txtcasilla662.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla662.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla662.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla662.Location = New System.Drawing.Point(602, 540)
        Me.txtcasilla662.Name = "txtcasilla662"
        Me.txtcasilla662.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla662.TabIndex = 58
        Me.txtcasilla662.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla98
        '
        Me.txtcasilla98.BackColor = System.Drawing.Color.White
        Me.txtcasilla98.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla98.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla98.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla98.Location = New System.Drawing.Point(602, 518)
        Me.txtcasilla98.Name = "txtcasilla98"
        Me.txtcasilla98.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla98.TabIndex = 58
        Me.txtcasilla98.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla97
        '
        Me.txtcasilla97.BackColor = System.Drawing.Color.White
        Me.txtcasilla97.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla97.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla97.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla97.Location = New System.Drawing.Point(602, 494)
        Me.txtcasilla97.Name = "txtcasilla97"
        Me.txtcasilla97.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla97.TabIndex = 58
        Me.txtcasilla97.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla95
        '
        Me.txtcasilla95.BackColor = System.Drawing.Color.White
        Me.txtcasilla95.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla95.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla95.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla95.Location = New System.Drawing.Point(602, 422)
        Me.txtcasilla95.Name = "txtcasilla95"
        Me.txtcasilla95.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla95.TabIndex = 58
        Me.txtcasilla95.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla86
        '
        Me.txtcasilla86.BackColor = System.Drawing.Color.White
        Me.txtcasilla86.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla86.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla86.Location = New System.Drawing.Point(602, 194)
        Me.txtcasilla86.Name = "txtcasilla86"
        Me.txtcasilla86.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla86.TabIndex = 58
        Me.txtcasilla86.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla85
        '
        Me.txtcasilla85.BackColor = System.Drawing.Color.White
        Me.txtcasilla85.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla85.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla85.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla85.Location = New System.Drawing.Point(602, 174)
        Me.txtcasilla85.Name = "txtcasilla85"
        Me.txtcasilla85.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla85.TabIndex = 58
        Me.txtcasilla85.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtcasilla84
        '
        Me.txtcasilla84.BackColor = System.Drawing.Color.White
        Me.txtcasilla84.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla84.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla84.Location = New System.Drawing.Point(602, 133)
        Me.txtcasilla84.Name = "txtcasilla84"
        Me.txtcasilla84.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla84.TabIndex = 58
        Me.txtcasilla84.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = My.Resources.Resources.modelo390_6
        Me.PictureBox6.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox6.TabIndex = 4
        Me.PictureBox6.TabStop = False
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.txtcasilla230)
        Me.TabPage7.Controls.Add(Me.PictureBox7)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(942, 1044)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Página 7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'txtcasilla230
        '
        Me.txtcasilla230.BackColor = System.Drawing.Color.White
        Me.txtcasilla230.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtcasilla230.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcasilla230.ForeColor = System.Drawing.Color.Black
        Me.txtcasilla230.Location = New System.Drawing.Point(610, 119)
        Me.txtcasilla230.Name = "txtcasilla230"
        Me.txtcasilla230.Size = New System.Drawing.Size(146, 13)
        Me.txtcasilla230.TabIndex = 59
        Me.txtcasilla230.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = My.Resources.Resources.modelo390_7
        Me.PictureBox7.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox7.TabIndex = 4
        Me.PictureBox7.TabStop = False
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.PictureBox8)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(942, 1044)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Página 8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = My.Resources.Resources.modelo390_8
        Me.PictureBox8.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox8.TabIndex = 4
        Me.PictureBox8.TabStop = False
        '
        'frmModelo390
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(971, 590)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmModelo390"
        Me.Text = "frmMode390"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
