<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDividirFacturas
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
        Me.CachedrptAlbaran1 = New ElreLix.CachedrptAlbaran()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbidcliente = New System.Windows.Forms.Label()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.txtNombreCliente = New System.Windows.Forms.TextBox()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.txtSerie = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lbid = New System.Windows.Forms.Label()
        Me.txtImporte = New System.Windows.Forms.TextBox()
        Me.bgwGenerar = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CachedrptAlbaran1
        '
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbidcliente)
        Me.GroupBox1.Controls.Add(Me.btnBuscarCliente)
        Me.GroupBox1.Controls.Add(Me.txtNombreCliente)
        Me.GroupBox1.Controls.Add(Me.txtCif)
        Me.GroupBox1.Controls.Add(Me.txtSerie)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtFecha)
        Me.GroupBox1.Controls.Add(Me.lbejercicio)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(680, 65)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'lbidcliente
        '
        Me.lbidcliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidcliente.Location = New System.Drawing.Point(644, 18)
        Me.lbidcliente.Name = "lbidcliente"
        Me.lbidcliente.Size = New System.Drawing.Size(27, 15)
        Me.lbidcliente.TabIndex = 32
        Me.lbidcliente.Visible = False
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(294, 33)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 31
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Location = New System.Drawing.Point(320, 34)
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Size = New System.Drawing.Size(351, 20)
        Me.txtNombreCliente.TabIndex = 30
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(208, 34)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 29
        '
        'txtSerie
        '
        Me.txtSerie.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtSerie.FormattingEnabled = True
        Me.txtSerie.Location = New System.Drawing.Point(121, 34)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Size = New System.Drawing.Size(75, 21)
        Me.txtSerie.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(209, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Cliente"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(122, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Serie:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Fecha:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(9, 34)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 11
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(42, 37)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(363, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(216, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Generar facturas con un total que no supere"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(656, 100)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptar.TabIndex = 50
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(18, 79)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(31, 15)
        Me.lbid.TabIndex = 51
        Me.lbid.Visible = False
        '
        'txtImporte
        '
        Me.txtImporte.Location = New System.Drawing.Point(582, 74)
        Me.txtImporte.Name = "txtImporte"
        Me.txtImporte.Size = New System.Drawing.Size(92, 20)
        Me.txtImporte.TabIndex = 52
        Me.txtImporte.Text = "1000,00"
        Me.txtImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'bgwGenerar
        '
        Me.bgwGenerar.WorkerReportsProgress = True
        Me.bgwGenerar.WorkerSupportsCancellation = True
        '
        'frmDividirFacturas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(691, 130)
        Me.Controls.Add(Me.txtImporte)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDividirFacturas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dividir Facturas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CachedrptAlbaran1 As CachedrptAlbaran
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents txtSerie As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents txtNombreCliente As TextBox
    Friend WithEvents txtCif As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btnAceptar As Button
    Friend WithEvents lbid As Label
    Friend WithEvents txtImporte As TextBox
    Friend WithEvents lbidcliente As Label
    Friend WithEvents bgwGenerar As System.ComponentModel.BackgroundWorker
End Class
