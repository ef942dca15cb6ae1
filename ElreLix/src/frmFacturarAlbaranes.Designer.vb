<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFacturarAlbaranes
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbidcliente = New System.Windows.Forms.Label()
        Me.btnCambiarEmpresa = New System.Windows.Forms.Button()
        Me.txtNombreCliente = New System.Windows.Forms.TextBox()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtDocumento = New System.Windows.Forms.ComboBox()
        Me.udCopias = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.chImprimirFactura = New System.Windows.Forms.CheckBox()
        Me.bwfacturarAlbaranes = New System.ComponentModel.BackgroundWorker()
        Me.bwFacturarAgrupado = New System.ComponentModel.BackgroundWorker()
        Me.bwProformaAlbaranes = New System.ComponentModel.BackgroundWorker()
        Me.bwProformaAgrupado = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.udCopias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbidcliente)
        Me.GroupBox1.Controls.Add(Me.btnCambiarEmpresa)
        Me.GroupBox1.Controls.Add(Me.txtNombreCliente)
        Me.GroupBox1.Controls.Add(Me.txtCif)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 54)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(587, 47)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Agrupar facturacion a un mismo cliente"
        '
        'lbidcliente
        '
        Me.lbidcliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidcliente.Location = New System.Drawing.Point(488, -3)
        Me.lbidcliente.Name = "lbidcliente"
        Me.lbidcliente.Size = New System.Drawing.Size(31, 19)
        Me.lbidcliente.TabIndex = 32
        Me.lbidcliente.Visible = False
        '
        'btnCambiarEmpresa
        '
        Me.btnCambiarEmpresa.BackColor = System.Drawing.SystemColors.Control
        Me.btnCambiarEmpresa.Image = My.Resources.Resources.edit_find_51
        Me.btnCambiarEmpresa.Location = New System.Drawing.Point(96, 18)
        Me.btnCambiarEmpresa.Name = "btnCambiarEmpresa"
        Me.btnCambiarEmpresa.Size = New System.Drawing.Size(22, 22)
        Me.btnCambiarEmpresa.TabIndex = 31
        Me.btnCambiarEmpresa.UseVisualStyleBackColor = False
        '
        'txtNombreCliente
        '
        Me.txtNombreCliente.Enabled = False
        Me.txtNombreCliente.Location = New System.Drawing.Point(122, 19)
        Me.txtNombreCliente.Name = "txtNombreCliente"
        Me.txtNombreCliente.Size = New System.Drawing.Size(456, 20)
        Me.txtNombreCliente.TabIndex = 30
        '
        'txtCif
        '
        Me.txtCif.Location = New System.Drawing.Point(10, 19)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 29
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(566, 102)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 43
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDocumento)
        Me.GroupBox2.Controls.Add(Me.udCopias)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtFecha)
        Me.GroupBox2.Controls.Add(Me.chImprimirFactura)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(587, 44)
        Me.GroupBox2.TabIndex = 47
        Me.GroupBox2.TabStop = False
        '
        'txtDocumento
        '
        Me.txtDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtDocumento.FormattingEnabled = True
        Me.txtDocumento.Items.AddRange(New Object() {"Factura", "Proforma"})
        Me.txtDocumento.Location = New System.Drawing.Point(73, 13)
        Me.txtDocumento.Name = "txtDocumento"
        Me.txtDocumento.Size = New System.Drawing.Size(110, 21)
        Me.txtDocumento.TabIndex = 18
        '
        'udCopias
        '
        Me.udCopias.Location = New System.Drawing.Point(354, 14)
        Me.udCopias.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.udCopias.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udCopias.Name = "udCopias"
        Me.udCopias.Size = New System.Drawing.Size(35, 20)
        Me.udCopias.TabIndex = 16
        Me.udCopias.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udCopias.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(389, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "copias"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Documento:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(462, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Fecha:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(508, 13)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(70, 20)
        Me.txtFecha.TabIndex = 14
        '
        'chImprimirFactura
        '
        Me.chImprimirFactura.AutoSize = True
        Me.chImprimirFactura.Location = New System.Drawing.Point(230, 15)
        Me.chImprimirFactura.Name = "chImprimirFactura"
        Me.chImprimirFactura.Size = New System.Drawing.Size(123, 17)
        Me.chImprimirFactura.TabIndex = 0
        Me.chImprimirFactura.Text = "Imprimir facturas con"
        Me.chImprimirFactura.UseVisualStyleBackColor = True
        '
        'bwfacturarAlbaranes
        '
        Me.bwfacturarAlbaranes.WorkerReportsProgress = True
        Me.bwfacturarAlbaranes.WorkerSupportsCancellation = True
        '
        'bwFacturarAgrupado
        '
        Me.bwFacturarAgrupado.WorkerReportsProgress = True
        Me.bwFacturarAgrupado.WorkerSupportsCancellation = True
        '
        'bwProformaAlbaranes
        '
        Me.bwProformaAlbaranes.WorkerReportsProgress = True
        Me.bwProformaAlbaranes.WorkerSupportsCancellation = True
        '
        'bwProformaAgrupado
        '
        Me.bwProformaAgrupado.WorkerReportsProgress = True
        Me.bwProformaAgrupado.WorkerSupportsCancellation = True
        '
        'frmFacturarAlbaranes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(601, 134)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmFacturarAlbaranes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Facturar albaranes"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.udCopias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnCambiarEmpresa As Button
    Friend WithEvents txtNombreCliente As TextBox
    Friend WithEvents txtCif As TextBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents lbidcliente As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents udCopias As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents chImprimirFactura As CheckBox
    Friend WithEvents bwfacturarAlbaranes As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwFacturarAgrupado As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtDocumento As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents bwProformaAlbaranes As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwProformaAgrupado As System.ComponentModel.BackgroundWorker
End Class
