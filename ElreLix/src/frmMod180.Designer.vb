<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMod180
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtCasilla03 = New System.Windows.Forms.TextBox()
        Me.txtCasilla02 = New System.Windows.Forms.TextBox()
        Me.txtCasilla01 = New System.Windows.Forms.TextBox()
        Me.txtNombreEmpresa = New System.Windows.Forms.TextBox()
        Me.txtCp = New System.Windows.Forms.TextBox()
        Me.txtProvincia = New System.Windows.Forms.TextBox()
        Me.txtMunicipio = New System.Windows.Forms.TextBox()
        Me.txtTelefono = New System.Windows.Forms.TextBox()
        Me.txtPuerta = New System.Windows.Forms.TextBox()
        Me.txtPiso = New System.Windows.Forms.TextBox()
        Me.txtEsc = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtDireccion = New System.Windows.Forms.TextBox()
        Me.txtVia = New System.Windows.Forms.TextBox()
        Me.txtCifEmpresa = New System.Windows.Forms.TextBox()
        Me.txtEjercicio = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(855, 590)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.Controls.Add(Me.txtCasilla03)
        Me.TabPage2.Controls.Add(Me.txtCasilla02)
        Me.TabPage2.Controls.Add(Me.txtCasilla01)
        Me.TabPage2.Controls.Add(Me.txtNombreEmpresa)
        Me.TabPage2.Controls.Add(Me.txtCp)
        Me.TabPage2.Controls.Add(Me.txtProvincia)
        Me.TabPage2.Controls.Add(Me.txtMunicipio)
        Me.TabPage2.Controls.Add(Me.txtTelefono)
        Me.TabPage2.Controls.Add(Me.txtPuerta)
        Me.TabPage2.Controls.Add(Me.txtPiso)
        Me.TabPage2.Controls.Add(Me.txtEsc)
        Me.TabPage2.Controls.Add(Me.txtNumero)
        Me.TabPage2.Controls.Add(Me.txtDireccion)
        Me.TabPage2.Controls.Add(Me.txtVia)
        Me.TabPage2.Controls.Add(Me.txtCifEmpresa)
        Me.TabPage2.Controls.Add(Me.txtEjercicio)
        Me.TabPage2.Controls.Add(Me.PictureBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(847, 564)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Página 1"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtCasilla03
        '
        Me.txtCasilla03.BackColor = System.Drawing.Color.White
        Me.txtCasilla03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCasilla03.Enabled = False
        Me.txtCasilla03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla03.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla03.Location = New System.Drawing.Point(542, 669)
        Me.txtCasilla03.Name = "txtCasilla03"
        Me.txtCasilla03.Size = New System.Drawing.Size(217, 20)
        Me.txtCasilla03.TabIndex = 52
        Me.txtCasilla03.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla02
        '
        Me.txtCasilla02.BackColor = System.Drawing.Color.White
        Me.txtCasilla02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCasilla02.Enabled = False
        Me.txtCasilla02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla02.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla02.Location = New System.Drawing.Point(262, 669)
        Me.txtCasilla02.Name = "txtCasilla02"
        Me.txtCasilla02.Size = New System.Drawing.Size(221, 20)
        Me.txtCasilla02.TabIndex = 52
        Me.txtCasilla02.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla01
        '
        Me.txtCasilla01.BackColor = System.Drawing.Color.White
        Me.txtCasilla01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCasilla01.Enabled = False
        Me.txtCasilla01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla01.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla01.Location = New System.Drawing.Point(95, 669)
        Me.txtCasilla01.Name = "txtCasilla01"
        Me.txtCasilla01.Size = New System.Drawing.Size(101, 20)
        Me.txtCasilla01.TabIndex = 52
        Me.txtCasilla01.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNombreEmpresa
        '
        Me.txtNombreEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNombreEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombreEmpresa.Location = New System.Drawing.Point(44, 315)
        Me.txtNombreEmpresa.Name = "txtNombreEmpresa"
        Me.txtNombreEmpresa.Size = New System.Drawing.Size(419, 14)
        Me.txtNombreEmpresa.TabIndex = 40
        '
        'txtCp
        '
        Me.txtCp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCp.Location = New System.Drawing.Point(386, 368)
        Me.txtCp.Name = "txtCp"
        Me.txtCp.Size = New System.Drawing.Size(70, 14)
        Me.txtCp.TabIndex = 41
        '
        'txtProvincia
        '
        Me.txtProvincia.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtProvincia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProvincia.Location = New System.Drawing.Point(219, 368)
        Me.txtProvincia.Name = "txtProvincia"
        Me.txtProvincia.Size = New System.Drawing.Size(164, 14)
        Me.txtProvincia.TabIndex = 42
        '
        'txtMunicipio
        '
        Me.txtMunicipio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMunicipio.Location = New System.Drawing.Point(42, 368)
        Me.txtMunicipio.Name = "txtMunicipio"
        Me.txtMunicipio.Size = New System.Drawing.Size(174, 14)
        Me.txtMunicipio.TabIndex = 43
        '
        'txtTelefono
        '
        Me.txtTelefono.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTelefono.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelefono.Location = New System.Drawing.Point(325, 284)
        Me.txtTelefono.Name = "txtTelefono"
        Me.txtTelefono.Size = New System.Drawing.Size(138, 14)
        Me.txtTelefono.TabIndex = 44
        '
        'txtPuerta
        '
        Me.txtPuerta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPuerta.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPuerta.Location = New System.Drawing.Point(429, 343)
        Me.txtPuerta.Name = "txtPuerta"
        Me.txtPuerta.Size = New System.Drawing.Size(36, 14)
        Me.txtPuerta.TabIndex = 45
        '
        'txtPiso
        '
        Me.txtPiso.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPiso.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPiso.Location = New System.Drawing.Point(393, 343)
        Me.txtPiso.Name = "txtPiso"
        Me.txtPiso.Size = New System.Drawing.Size(36, 14)
        Me.txtPiso.TabIndex = 46
        '
        'txtEsc
        '
        Me.txtEsc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEsc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEsc.Location = New System.Drawing.Point(358, 343)
        Me.txtEsc.Name = "txtEsc"
        Me.txtEsc.Size = New System.Drawing.Size(35, 14)
        Me.txtEsc.TabIndex = 47
        '
        'txtNumero
        '
        Me.txtNumero.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumero.Location = New System.Drawing.Point(325, 343)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(33, 14)
        Me.txtNumero.TabIndex = 48
        '
        'txtDireccion
        '
        Me.txtDireccion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDireccion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDireccion.Location = New System.Drawing.Point(85, 343)
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(240, 14)
        Me.txtDireccion.TabIndex = 49
        '
        'txtVia
        '
        Me.txtVia.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtVia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVia.Location = New System.Drawing.Point(43, 343)
        Me.txtVia.Name = "txtVia"
        Me.txtVia.Size = New System.Drawing.Size(42, 14)
        Me.txtVia.TabIndex = 50
        '
        'txtCifEmpresa
        '
        Me.txtCifEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCifEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCifEmpresa.Location = New System.Drawing.Point(46, 285)
        Me.txtCifEmpresa.Name = "txtCifEmpresa"
        Me.txtCifEmpresa.Size = New System.Drawing.Size(129, 14)
        Me.txtCifEmpresa.TabIndex = 51
        '
        'txtEjercicio
        '
        Me.txtEjercicio.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEjercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEjercicio.Location = New System.Drawing.Point(713, 284)
        Me.txtEjercicio.Name = "txtEjercicio"
        Me.txtEjercicio.Size = New System.Drawing.Size(67, 13)
        Me.txtEjercicio.TabIndex = 39
        Me.txtEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.modelo180_Página_1
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lvListado)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(847, 564)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Relación de perceptores"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader2, Me.ColumnHeader5, Me.ColumnHeader9, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(0, 0)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(847, 564)
        Me.lvListado.TabIndex = 63
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "NIF"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Nombre/Razon social"
        Me.ColumnHeader4.Width = 320
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Cod. País"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Modalidad"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 70
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Base"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 100
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "% Retención"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Retenciones"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 100
        '
        'frmMod180
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(874, 590)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmMod180"
        Me.Text = "frmMod180"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents txtCasilla03 As TextBox
    Friend WithEvents txtCasilla02 As TextBox
    Friend WithEvents txtCasilla01 As TextBox
    Friend WithEvents txtNombreEmpresa As TextBox
    Friend WithEvents txtCp As TextBox
    Friend WithEvents txtProvincia As TextBox
    Friend WithEvents txtMunicipio As TextBox
    Friend WithEvents txtPuerta As TextBox
    Friend WithEvents txtPiso As TextBox
    Friend WithEvents txtEsc As TextBox
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents txtDireccion As TextBox
    Friend WithEvents txtVia As TextBox
    Friend WithEvents txtCifEmpresa As TextBox
    Friend WithEvents txtEjercicio As TextBox
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents txtTelefono As TextBox
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
End Class
