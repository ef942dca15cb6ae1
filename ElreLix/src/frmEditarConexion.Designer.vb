<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarConexion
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
        components = New ComponentModel.Container()
        PictureBox1 = New PictureBox()
        Label1 = New Label()
        Label2 = New Label()
        Label3 = New Label()
        txtServidor = New TextBox()
        Label4 = New Label()
        txtPuerto = New TextBox()
        txtUsuario = New TextBox()
        txtContraseña = New TextBox()
        btnAceptar = New Button()
        GroupBox1 = New GroupBox()
        GroupBox2 = New GroupBox()
        txtWebService = New TextBox()
        Label5 = New Label()
        TabControl1 = New TabControl()
        TabPage1 = New TabPage()
        rbConectada = New RadioButton()
        rbSincronizada = New RadioButton()
        pbConexionQr = New PictureBox()
        cmsConexionQr = New ContextMenuStrip(components)
        cmsGuardarImagen = New ToolStripMenuItem()
        TabPage2 = New TabPage()
        pnRestriccion = New Panel()
        btnAcceder = New Button()
        txtContraseñaRestringida = New TextBox()
        Label6 = New Label()
        pnConexion = New Panel()
        sfdQr = New SaveFileDialog()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        GroupBox1.SuspendLayout()
        GroupBox2.SuspendLayout()
        TabControl1.SuspendLayout()
        TabPage1.SuspendLayout()
        CType(pbConexionQr, ComponentModel.ISupportInitialize).BeginInit()
        cmsConexionQr.SuspendLayout()
        TabPage2.SuspendLayout()
        pnRestriccion.SuspendLayout()
        pnConexion.SuspendLayout()
        SuspendLayout()
        ' 
        ' PictureBox1
        ' 
        PictureBox1.Image = My.Resources.Resources.connection_réseau
        PictureBox1.Location = New Point(12, 7)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(216, 225)
        PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
        PictureBox1.TabIndex = 0
        PictureBox1.TabStop = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(12, 27)
        Label1.Name = "Label1"
        Label1.Size = New Size(49, 13)
        Label1.TabIndex = 1
        Label1.Text = "Servidor:"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(12, 54)
        Label2.Name = "Label2"
        Label2.Size = New Size(46, 13)
        Label2.TabIndex = 1
        Label2.Text = "Usuario:"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(12, 80)
        Label3.Name = "Label3"
        Label3.Size = New Size(64, 13)
        Label3.TabIndex = 1
        Label3.Text = "Contraseña:"
        ' 
        ' txtServidor
        ' 
        txtServidor.Location = New Point(82, 24)
        txtServidor.Name = "txtServidor"
        txtServidor.Size = New Size(209, 20)
        txtServidor.TabIndex = 0
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(328, 27)
        Label4.Name = "Label4"
        Label4.Size = New Size(41, 13)
        Label4.TabIndex = 1
        Label4.Text = "Puerto:"
        ' 
        ' txtPuerto
        ' 
        txtPuerto.Location = New Point(372, 24)
        txtPuerto.Name = "txtPuerto"
        txtPuerto.Size = New Size(60, 20)
        txtPuerto.TabIndex = 1
        ' 
        ' txtUsuario
        ' 
        txtUsuario.Location = New Point(82, 51)
        txtUsuario.Name = "txtUsuario"
        txtUsuario.Size = New Size(350, 20)
        txtUsuario.TabIndex = 2
        ' 
        ' txtContraseña
        ' 
        txtContraseña.Location = New Point(82, 77)
        txtContraseña.Name = "txtContraseña"
        txtContraseña.PasswordChar = "*"c
        txtContraseña.Size = New Size(350, 20)
        txtContraseña.TabIndex = 3
        ' 
        ' btnAceptar
        ' 
        btnAceptar.BackColor = SystemColors.Control
        btnAceptar.Image = My.Resources.Resources.dialog_accept
        btnAceptar.Location = New Point(414, 161)
        btnAceptar.Name = "btnAceptar"
        btnAceptar.Size = New Size(27, 27)
        btnAceptar.TabIndex = 4
        btnAceptar.UseVisualStyleBackColor = False
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(Label4)
        GroupBox1.Controls.Add(txtPuerto)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(txtContraseña)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtUsuario)
        GroupBox1.Controls.Add(txtServidor)
        GroupBox1.Location = New Point(2, 0)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(439, 112)
        GroupBox1.TabIndex = 5
        GroupBox1.TabStop = False
        GroupBox1.Text = "Base de datos"
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(txtWebService)
        GroupBox2.Controls.Add(Label5)
        GroupBox2.Location = New Point(1, 111)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(440, 55)
        GroupBox2.TabIndex = 6
        GroupBox2.TabStop = False
        GroupBox2.Text = "WebService"
        ' 
        ' txtWebService
        ' 
        txtWebService.Location = New Point(82, 19)
        txtWebService.Name = "txtWebService"
        txtWebService.Size = New Size(350, 20)
        txtWebService.TabIndex = 2
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(12, 22)
        Label5.Name = "Label5"
        Label5.Size = New Size(23, 13)
        Label5.TabIndex = 1
        Label5.Text = "Url:"
        ' 
        ' TabControl1
        ' 
        TabControl1.Controls.Add(TabPage1)
        TabControl1.Controls.Add(TabPage2)
        TabControl1.Location = New Point(234, 7)
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New Size(458, 225)
        TabControl1.TabIndex = 7
        ' 
        ' TabPage1
        ' 
        TabPage1.BackColor = Color.White
        TabPage1.Controls.Add(rbConectada)
        TabPage1.Controls.Add(rbSincronizada)
        TabPage1.Controls.Add(pbConexionQr)
        TabPage1.Location = New Point(4, 22)
        TabPage1.Name = "TabPage1"
        TabPage1.Padding = New Padding(3)
        TabPage1.Size = New Size(450, 199)
        TabPage1.TabIndex = 0
        TabPage1.Text = "Enlace"
        ' 
        ' rbConectada
        ' 
        rbConectada.AutoSize = True
        rbConectada.Checked = True
        rbConectada.Location = New Point(21, 46)
        rbConectada.Name = "rbConectada"
        rbConectada.Size = New Size(117, 17)
        rbConectada.TabIndex = 1
        rbConectada.TabStop = True
        rbConectada.Text = "Versión conectada:"
        rbConectada.UseVisualStyleBackColor = True
        ' 
        ' rbSincronizada
        ' 
        rbSincronizada.AutoSize = True
        rbSincronizada.Location = New Point(21, 23)
        rbSincronizada.Name = "rbSincronizada"
        rbSincronizada.Size = New Size(122, 17)
        rbSincronizada.TabIndex = 1
        rbSincronizada.Text = "Versión sincronizada"
        rbSincronizada.UseVisualStyleBackColor = True
        ' 
        ' pbConexionQr
        ' 
        pbConexionQr.ContextMenuStrip = cmsConexionQr
        pbConexionQr.Location = New Point(239, 6)
        pbConexionQr.Name = "pbConexionQr"
        pbConexionQr.Size = New Size(205, 187)
        pbConexionQr.TabIndex = 0
        pbConexionQr.TabStop = False
        ' 
        ' cmsConexionQr
        ' 
        cmsConexionQr.Items.AddRange(New ToolStripItem() {cmsGuardarImagen})
        cmsConexionQr.Name = "cmsConexionQr"
        cmsConexionQr.Size = New Size(156, 26)
        ' 
        ' cmsGuardarImagen
        ' 
        cmsGuardarImagen.Name = "cmsGuardarImagen"
        cmsGuardarImagen.Size = New Size(155, 22)
        cmsGuardarImagen.Text = "Guarda Imagen"
        ' 
        ' TabPage2
        ' 
        TabPage2.BackColor = Color.White
        TabPage2.Controls.Add(pnRestriccion)
        TabPage2.Controls.Add(pnConexion)
        TabPage2.Location = New Point(4, 22)
        TabPage2.Name = "TabPage2"
        TabPage2.Padding = New Padding(3)
        TabPage2.Size = New Size(450, 199)
        TabPage2.TabIndex = 1
        TabPage2.Text = "Datos de conexión"
        ' 
        ' pnRestriccion
        ' 
        pnRestriccion.Controls.Add(btnAcceder)
        pnRestriccion.Controls.Add(txtContraseñaRestringida)
        pnRestriccion.Controls.Add(Label6)
        pnRestriccion.Location = New Point(32, 166)
        pnRestriccion.Name = "pnRestriccion"
        pnRestriccion.Size = New Size(418, 23)
        pnRestriccion.TabIndex = 8
        ' 
        ' btnAcceder
        ' 
        btnAcceder.Location = New Point(322, 0)
        btnAcceder.Name = "btnAcceder"
        btnAcceder.Size = New Size(93, 22)
        btnAcceder.TabIndex = 2
        btnAcceder.Text = "Acceder"
        btnAcceder.UseVisualStyleBackColor = True
        ' 
        ' txtContraseñaRestringida
        ' 
        txtContraseñaRestringida.Location = New Point(92, 1)
        txtContraseñaRestringida.Name = "txtContraseñaRestringida"
        txtContraseñaRestringida.PasswordChar = "*"c
        txtContraseñaRestringida.Size = New Size(224, 20)
        txtContraseñaRestringida.TabIndex = 1
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.ForeColor = Color.Red
        Label6.Location = New Point(5, 4)
        Label6.Name = "Label6"
        Label6.Size = New Size(83, 13)
        Label6.TabIndex = 0
        Label6.Text = "Area restringida:"
        ' 
        ' pnConexion
        ' 
        pnConexion.Controls.Add(btnAceptar)
        pnConexion.Controls.Add(GroupBox1)
        pnConexion.Controls.Add(GroupBox2)
        pnConexion.Location = New Point(4, 3)
        pnConexion.Name = "pnConexion"
        pnConexion.Size = New Size(447, 189)
        pnConexion.TabIndex = 7
        pnConexion.Visible = False
        ' 
        ' frmEditarConexion
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(696, 239)
        Controls.Add(TabControl1)
        Controls.Add(PictureBox1)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmEditarConexion"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Editar Conexion"
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        TabControl1.ResumeLayout(False)
        TabPage1.ResumeLayout(False)
        TabPage1.PerformLayout()
        CType(pbConexionQr, ComponentModel.ISupportInitialize).EndInit()
        cmsConexionQr.ResumeLayout(False)
        TabPage2.ResumeLayout(False)
        pnRestriccion.ResumeLayout(False)
        pnRestriccion.PerformLayout()
        pnConexion.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtServidor As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtPuerto As TextBox
    Friend WithEvents txtUsuario As TextBox
    Friend WithEvents txtContraseña As TextBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtWebService As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents pbConexionQr As PictureBox
    Friend WithEvents pnRestriccion As Panel
    Friend WithEvents pnConexion As Panel
    Friend WithEvents btnAcceder As Button
    Friend WithEvents txtContraseñaRestringida As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cmsConexionQr As ContextMenuStrip
    Friend WithEvents cmsGuardarImagen As ToolStripMenuItem
    Friend WithEvents sfdQr As SaveFileDialog
    Friend WithEvents rbConectada As RadioButton
    Friend WithEvents rbSincronizada As RadioButton
End Class
