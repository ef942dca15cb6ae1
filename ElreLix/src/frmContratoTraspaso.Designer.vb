<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContratoTraspaso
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
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lbIdEmpresa = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFechaContrato = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnBuscarCliente = New System.Windows.Forms.Button()
        Me.lbidcliente = New System.Windows.Forms.Label()
        Me.lbCif = New System.Windows.Forms.Label()
        Me.lbPoblacion = New System.Windows.Forms.Label()
        Me.lbdireccion = New System.Windows.Forms.Label()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPrecio = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFechaComunicacionClientes = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.udPlazoDeudasVendedor = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.udPlazoCompetencia = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtEmailDeudas = New System.Windows.Forms.TextBox()
        Me.GroupBox4.SuspendLayout()
        CType(Me.udPlazoDeudasVendedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udPlazoCompetencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(426, 306)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 58
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'lbIdEmpresa
        '
        Me.lbIdEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdEmpresa.Location = New System.Drawing.Point(15, 301)
        Me.lbIdEmpresa.Name = "lbIdEmpresa"
        Me.lbIdEmpresa.Size = New System.Drawing.Size(28, 23)
        Me.lbIdEmpresa.TabIndex = 59
        Me.lbIdEmpresa.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(441, 17)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Contrato de traspaso"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Fecha:"
        '
        'txtFechaContrato
        '
        Me.txtFechaContrato.Location = New System.Drawing.Point(58, 36)
        Me.txtFechaContrato.Name = "txtFechaContrato"
        Me.txtFechaContrato.Size = New System.Drawing.Size(73, 20)
        Me.txtFechaContrato.TabIndex = 62
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnBuscarCliente)
        Me.GroupBox4.Controls.Add(Me.lbidcliente)
        Me.GroupBox4.Controls.Add(Me.lbCif)
        Me.GroupBox4.Controls.Add(Me.lbPoblacion)
        Me.GroupBox4.Controls.Add(Me.lbdireccion)
        Me.GroupBox4.Controls.Add(Me.lbCliente)
        Me.GroupBox4.Location = New System.Drawing.Point(189, 29)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(264, 86)
        Me.GroupBox4.TabIndex = 63
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Datos de Cliente"
        '
        'btnBuscarCliente
        '
        Me.btnBuscarCliente.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCliente.Location = New System.Drawing.Point(240, 8)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarCliente.TabIndex = 64
        Me.btnBuscarCliente.UseVisualStyleBackColor = False
        '
        'lbidcliente
        '
        Me.lbidcliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidcliente.Location = New System.Drawing.Point(205, 3)
        Me.lbidcliente.Name = "lbidcliente"
        Me.lbidcliente.Size = New System.Drawing.Size(27, 15)
        Me.lbidcliente.TabIndex = 2
        Me.lbidcliente.Visible = False
        '
        'lbCif
        '
        Me.lbCif.Location = New System.Drawing.Point(13, 63)
        Me.lbCif.Name = "lbCif"
        Me.lbCif.Size = New System.Drawing.Size(240, 15)
        Me.lbCif.TabIndex = 2
        '
        'lbPoblacion
        '
        Me.lbPoblacion.Location = New System.Drawing.Point(13, 48)
        Me.lbPoblacion.Name = "lbPoblacion"
        Me.lbPoblacion.Size = New System.Drawing.Size(240, 15)
        Me.lbPoblacion.TabIndex = 2
        '
        'lbdireccion
        '
        Me.lbdireccion.Location = New System.Drawing.Point(13, 33)
        Me.lbdireccion.Name = "lbdireccion"
        Me.lbdireccion.Size = New System.Drawing.Size(240, 15)
        Me.lbdireccion.TabIndex = 2
        '
        'lbCliente
        '
        Me.lbCliente.Location = New System.Drawing.Point(13, 18)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(240, 15)
        Me.lbCliente.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(261, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 13)
        Me.Label3.TabIndex = 61
        Me.Label3.Text = "Precio total (en euros):"
        '
        'txtPrecio
        '
        Me.txtPrecio.Location = New System.Drawing.Point(380, 121)
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(73, 20)
        Me.txtPrecio.TabIndex = 62
        Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 150)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(353, 31)
        Me.Label4.TabIndex = 61
        Me.Label4.Text = "Fecha máxima en la que el vendedor podrá comunicar a los clientes el cambio de la " &
    "propiedad:"
        '
        'txtFechaComunicacionClientes
        '
        Me.txtFechaComunicacionClientes.Location = New System.Drawing.Point(380, 147)
        Me.txtFechaComunicacionClientes.Name = "txtFechaComunicacionClientes"
        Me.txtFechaComunicacionClientes.Size = New System.Drawing.Size(73, 20)
        Me.txtFechaComunicacionClientes.TabIndex = 62
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 236)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(353, 31)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Plazo de tiempo en el que el vendedor deberá responder a las reclamaciones:"
        '
        'udPlazoDeudasVendedor
        '
        Me.udPlazoDeudasVendedor.Location = New System.Drawing.Point(380, 234)
        Me.udPlazoDeudasVendedor.Name = "udPlazoDeudasVendedor"
        Me.udPlazoDeudasVendedor.Size = New System.Drawing.Size(41, 20)
        Me.udPlazoDeudasVendedor.TabIndex = 64
        Me.udPlazoDeudasVendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udPlazoDeudasVendedor.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(423, 236)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "Dias"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(423, 267)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Meses"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 267)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(353, 31)
        Me.Label8.TabIndex = 61
        Me.Label8.Text = "Plazo de tiempo en el que el vendedor no podrá hacer competencia al comprador:"
        '
        'udPlazoCompetencia
        '
        Me.udPlazoCompetencia.Location = New System.Drawing.Point(380, 265)
        Me.udPlazoCompetencia.Name = "udPlazoCompetencia"
        Me.udPlazoCompetencia.Size = New System.Drawing.Size(41, 20)
        Me.udPlazoCompetencia.TabIndex = 64
        Me.udPlazoCompetencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udPlazoCompetencia.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 181)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(353, 17)
        Me.Label9.TabIndex = 61
        Me.Label9.Text = "Email de comunicacion de deudas atrasadas al vendedor:"
        '
        'txtEmailDeudas
        '
        Me.txtEmailDeudas.Location = New System.Drawing.Point(15, 201)
        Me.txtEmailDeudas.Name = "txtEmailDeudas"
        Me.txtEmailDeudas.Size = New System.Drawing.Size(438, 20)
        Me.txtEmailDeudas.TabIndex = 62
        '
        'frmContratoTraspaso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(460, 340)
        Me.Controls.Add(Me.udPlazoCompetencia)
        Me.Controls.Add(Me.udPlazoDeudasVendedor)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.txtPrecio)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtEmailDeudas)
        Me.Controls.Add(Me.txtFechaComunicacionClientes)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtFechaContrato)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbIdEmpresa)
        Me.Controls.Add(Me.btnAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmContratoTraspaso"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Contrato de Traspaso"
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.udPlazoDeudasVendedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udPlazoCompetencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAceptar As Button
    Friend WithEvents lbIdEmpresa As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFechaContrato As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents lbidcliente As Label
    Friend WithEvents lbCif As Label
    Friend WithEvents lbPoblacion As Label
    Friend WithEvents lbdireccion As Label
    Friend WithEvents lbCliente As Label
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtPrecio As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtFechaComunicacionClientes As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents udPlazoDeudasVendedor As NumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents udPlazoCompetencia As NumericUpDown
    Friend WithEvents Label9 As Label
    Friend WithEvents txtEmailDeudas As TextBox
End Class
