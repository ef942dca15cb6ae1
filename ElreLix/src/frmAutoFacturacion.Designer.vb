<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoFacturacion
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
        components = New ComponentModel.Container()
        Label7 = New Label()
        lbTotaFacturacion = New Label()
        btnAceptar = New Button()
        chTodos = New CheckBox()
        lvListado = New ListView()
        idcliente = New ColumnHeader()
        cliente = New ColumnHeader()
        total = New ColumnHeader()
        GroupBox1 = New GroupBox()
        lbTiempoBusqueda = New Label()
        chDistinto = New CheckBox()
        txtCriterio = New ComboBox()
        txtBusca = New TextBox()
        Panel1 = New Panel()
        chPendientes = New CheckBox()
        chAlbaranes = New CheckBox()
        chCuotas = New CheckBox()
        txtActividad = New ComboBox()
        Label15 = New Label()
        udCopias = New NumericUpDown()
        Label1 = New Label()
        Label3 = New Label()
        txtFecha = New TextBox()
        chImprimirFactura = New CheckBox()
        tmBusqueda = New Timer(components)
        GroupBox1.SuspendLayout()
        CType(udCopias, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Label7
        ' 
        Label7.BackColor = Color.Green
        Label7.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.White
        Label7.Location = New Point(6, 8)
        Label7.Margin = New Padding(4, 0, 4, 0)
        Label7.Name = "Label7"
        Label7.Size = New Size(687, 18)
        Label7.TabIndex = 51
        Label7.Text = "Autofacturación"
        Label7.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lbTotaFacturacion
        ' 
        lbTotaFacturacion.BackColor = Color.White
        lbTotaFacturacion.Location = New Point(555, 704)
        lbTotaFacturacion.Margin = New Padding(4, 0, 4, 0)
        lbTotaFacturacion.Name = "lbTotaFacturacion"
        lbTotaFacturacion.Size = New Size(106, 18)
        lbTotaFacturacion.TabIndex = 50
        lbTotaFacturacion.Text = "0,00"
        lbTotaFacturacion.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' btnAceptar
        ' 
        btnAceptar.BackColor = SystemColors.Control
        btnAceptar.Image = My.Resources.Resources.dialog_accept
        btnAceptar.Location = New Point(665, 705)
        btnAceptar.Margin = New Padding(4, 3, 4, 3)
        btnAceptar.Name = "btnAceptar"
        btnAceptar.Size = New Size(31, 29)
        btnAceptar.TabIndex = 49
        btnAceptar.UseVisualStyleBackColor = False
        ' 
        ' chTodos
        ' 
        chTodos.AutoSize = True
        chTodos.Checked = True
        chTodos.CheckState = CheckState.Checked
        chTodos.Location = New Point(16, 707)
        chTodos.Margin = New Padding(4, 3, 4, 3)
        chTodos.Name = "chTodos"
        chTodos.Size = New Size(58, 19)
        chTodos.TabIndex = 48
        chTodos.Text = "Todos"
        chTodos.UseVisualStyleBackColor = True
        ' 
        ' lvListado
        ' 
        lvListado.CheckBoxes = True
        lvListado.Columns.AddRange(New ColumnHeader() {idcliente, cliente, total})
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.Location = New Point(9, 137)
        lvListado.Margin = New Padding(4, 3, 4, 3)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(683, 562)
        lvListado.TabIndex = 47
        lvListado.UseCompatibleStateImageBehavior = False
        lvListado.View = View.Details
        ' 
        ' idcliente
        ' 
        idcliente.Text = ""
        idcliente.Width = 20
        ' 
        ' cliente
        ' 
        cliente.Text = "Cliente"
        cliente.Width = 450
        ' 
        ' total
        ' 
        total.Text = "Total"
        total.TextAlign = HorizontalAlignment.Right
        total.Width = 90
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lbTiempoBusqueda)
        GroupBox1.Controls.Add(chDistinto)
        GroupBox1.Controls.Add(txtCriterio)
        GroupBox1.Controls.Add(txtBusca)
        GroupBox1.Controls.Add(Panel1)
        GroupBox1.Controls.Add(chPendientes)
        GroupBox1.Controls.Add(chAlbaranes)
        GroupBox1.Controls.Add(chCuotas)
        GroupBox1.Controls.Add(txtActividad)
        GroupBox1.Controls.Add(Label15)
        GroupBox1.Controls.Add(udCopias)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtFecha)
        GroupBox1.Controls.Add(chImprimirFactura)
        GroupBox1.Location = New Point(8, 30)
        GroupBox1.Margin = New Padding(4, 3, 4, 3)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Padding = New Padding(4, 3, 4, 3)
        GroupBox1.Size = New Size(685, 107)
        GroupBox1.TabIndex = 0
        GroupBox1.TabStop = False
        ' 
        ' lbTiempoBusqueda
        ' 
        lbTiempoBusqueda.BorderStyle = BorderStyle.FixedSingle
        lbTiempoBusqueda.Location = New Point(416, 80)
        lbTiempoBusqueda.Margin = New Padding(4, 0, 4, 0)
        lbTiempoBusqueda.Name = "lbTiempoBusqueda"
        lbTiempoBusqueda.Size = New Size(14, 19)
        lbTiempoBusqueda.TabIndex = 100
        lbTiempoBusqueda.Text = "0"
        lbTiempoBusqueda.Visible = False
        ' 
        ' chDistinto
        ' 
        chDistinto.AutoSize = True
        chDistinto.Location = New Point(603, 80)
        chDistinto.Margin = New Padding(4, 3, 4, 3)
        chDistinto.Name = "chDistinto"
        chDistinto.Size = New Size(67, 19)
        chDistinto.TabIndex = 99
        chDistinto.Text = "Distinto"
        chDistinto.UseVisualStyleBackColor = True
        ' 
        ' txtCriterio
        ' 
        txtCriterio.DropDownStyle = ComboBoxStyle.DropDownList
        txtCriterio.FormattingEnabled = True
        txtCriterio.Items.AddRange(New Object() {"orden alfabetico", "contenido"})
        txtCriterio.Location = New Point(438, 76)
        txtCriterio.Margin = New Padding(4, 3, 4, 3)
        txtCriterio.Name = "txtCriterio"
        txtCriterio.Size = New Size(142, 23)
        txtCriterio.TabIndex = 98
        ' 
        ' txtBusca
        ' 
        txtBusca.Location = New Point(9, 77)
        txtBusca.Margin = New Padding(4, 3, 4, 3)
        txtBusca.Name = "txtBusca"
        txtBusca.Size = New Size(415, 23)
        txtBusca.TabIndex = 0
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.Blue
        Panel1.Location = New Point(9, 68)
        Panel1.Margin = New Padding(4, 3, 4, 3)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(665, 2)
        Panel1.TabIndex = 96
        ' 
        ' chPendientes
        ' 
        chPendientes.AutoSize = True
        chPendientes.Location = New Point(212, 44)
        chPendientes.Margin = New Padding(4, 3, 4, 3)
        chPendientes.Name = "chPendientes"
        chPendientes.Size = New Size(84, 19)
        chPendientes.TabIndex = 94
        chPendientes.Text = "Pendientes"
        chPendientes.UseVisualStyleBackColor = True
        ' 
        ' chAlbaranes
        ' 
        chAlbaranes.AutoSize = True
        chAlbaranes.Location = New Point(9, 44)
        chAlbaranes.Margin = New Padding(4, 3, 4, 3)
        chAlbaranes.Name = "chAlbaranes"
        chAlbaranes.Size = New Size(78, 19)
        chAlbaranes.TabIndex = 95
        chAlbaranes.Text = "Albaranes"
        chAlbaranes.UseVisualStyleBackColor = True
        ' 
        ' chCuotas
        ' 
        chCuotas.AutoSize = True
        chCuotas.Location = New Point(117, 44)
        chCuotas.Margin = New Padding(4, 3, 4, 3)
        chCuotas.Name = "chCuotas"
        chCuotas.Size = New Size(63, 19)
        chCuotas.TabIndex = 95
        chCuotas.Text = "Cuotas"
        chCuotas.UseVisualStyleBackColor = True
        ' 
        ' txtActividad
        ' 
        txtActividad.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        txtActividad.DropDownStyle = ComboBoxStyle.DropDownList
        txtActividad.FlatStyle = FlatStyle.Flat
        txtActividad.FormattingEnabled = True
        txtActividad.Location = New Point(69, 13)
        txtActividad.Margin = New Padding(4, 3, 4, 3)
        txtActividad.Name = "txtActividad"
        txtActividad.Size = New Size(431, 23)
        txtActividad.TabIndex = 93
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(6, 16)
        Label15.Margin = New Padding(4, 0, 4, 0)
        Label15.Name = "Label15"
        Label15.Size = New Size(60, 15)
        Label15.TabIndex = 92
        Label15.Text = "Actividad:"
        ' 
        ' udCopias
        ' 
        udCopias.Location = New Point(596, 43)
        udCopias.Margin = New Padding(4, 3, 4, 3)
        udCopias.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        udCopias.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        udCopias.Name = "udCopias"
        udCopias.Size = New Size(41, 23)
        udCopias.TabIndex = 16
        udCopias.TextAlign = HorizontalAlignment.Center
        udCopias.Value = New Decimal(New Integer() {1, 0, 0, 0})
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(637, 45)
        Label1.Margin = New Padding(4, 0, 4, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(41, 15)
        Label1.TabIndex = 17
        Label1.Text = "copias"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(503, 16)
        Label3.Margin = New Padding(4, 0, 4, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(81, 15)
        Label3.TabIndex = 15
        Label3.Text = "Fecha factura:"
        ' 
        ' txtFecha
        ' 
        txtFecha.Location = New Point(596, 13)
        txtFecha.Margin = New Padding(4, 3, 4, 3)
        txtFecha.Name = "txtFecha"
        txtFecha.Size = New Size(81, 23)
        txtFecha.TabIndex = 1
        ' 
        ' chImprimirFactura
        ' 
        chImprimirFactura.AutoSize = True
        chImprimirFactura.Location = New Point(451, 44)
        chImprimirFactura.Margin = New Padding(4, 3, 4, 3)
        chImprimirFactura.Name = "chImprimirFactura"
        chImprimirFactura.Size = New Size(140, 19)
        chImprimirFactura.TabIndex = 0
        chImprimirFactura.Text = "Imprimir facturas con"
        chImprimirFactura.UseVisualStyleBackColor = True
        ' 
        ' tmBusqueda
        ' 
        ' 
        ' frmAutoFacturacion
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(702, 738)
        Controls.Add(Label7)
        Controls.Add(lbTotaFacturacion)
        Controls.Add(btnAceptar)
        Controls.Add(chTodos)
        Controls.Add(lvListado)
        Controls.Add(GroupBox1)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Margin = New Padding(4, 3, 4, 3)
        Name = "frmAutoFacturacion"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(udCopias, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()

    End Sub
    Friend WithEvents Label7 As Label
    Friend WithEvents lbTotaFacturacion As Label
    Friend WithEvents btnAceptar As Button
    Friend WithEvents chTodos As CheckBox
    Friend WithEvents lvListado As ListView
    Friend WithEvents idcliente As ColumnHeader
    Friend WithEvents cliente As ColumnHeader
    Friend WithEvents total As ColumnHeader
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents udCopias As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents chImprimirFactura As CheckBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents chPendientes As CheckBox
    Friend WithEvents chCuotas As CheckBox
    Friend WithEvents lbTiempoBusqueda As Label
    Friend WithEvents chDistinto As CheckBox
    Friend WithEvents txtCriterio As ComboBox
    Friend WithEvents txtBusca As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents chAlbaranes As CheckBox
    Friend WithEvents tmBusqueda As Timer
End Class
