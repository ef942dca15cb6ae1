<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarReciboNomina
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
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnCobros = New System.Windows.Forms.GroupBox()
        Me.btnEliminarPago = New System.Windows.Forms.Button()
        Me.btnAñadirPago = New System.Windows.Forms.Button()
        Me.btnModificarPago = New System.Windows.Forms.Button()
        Me.pnEditarPago = New System.Windows.Forms.GroupBox()
        Me.txtFuentePago = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbidPago = New System.Windows.Forms.Label()
        Me.btnCancelarPago = New System.Windows.Forms.Button()
        Me.btnAceptarPago = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtImportePago = New System.Windows.Forms.TextBox()
        Me.txtFechaPago = New System.Windows.Forms.TextBox()
        Me.lvPagos = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbpte = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtImportePendiente = New System.Windows.Forms.TextBox()
        Me.txtTotalPagado = New System.Windows.Forms.TextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbidRecibo = New System.Windows.Forms.Label()
        Me.pn2 = New System.Windows.Forms.Panel()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.lbConcepto = New System.Windows.Forms.Label()
        Me.pn4 = New System.Windows.Forms.Panel()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.lbIdObrero = New System.Windows.Forms.Label()
        Me.lbPoblacion = New System.Windows.Forms.Label()
        Me.lbdireccion = New System.Windows.Forms.Label()
        Me.lbCif = New System.Windows.Forms.Label()
        Me.lbempresa = New System.Windows.Forms.Label()
        Me.pn3 = New System.Windows.Forms.Panel()
        Me.pnCuenta = New System.Windows.Forms.GroupBox()
        Me.btnCambiarCuenta = New System.Windows.Forms.Button()
        Me.txtCcc6 = New System.Windows.Forms.TextBox()
        Me.txtCcc1 = New System.Windows.Forms.TextBox()
        Me.txtCcc5 = New System.Windows.Forms.TextBox()
        Me.txtCcc2 = New System.Windows.Forms.TextBox()
        Me.txtCcc4 = New System.Windows.Forms.TextBox()
        Me.txtCcc3 = New System.Windows.Forms.TextBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.txtFormaPago = New System.Windows.Forms.ComboBox()
        Me.pn1 = New System.Windows.Forms.Panel()
        Me.lbTotalRecibo = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbObrero = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lbVencimiento = New System.Windows.Forms.Label()
        Me.pnCobros.SuspendLayout()
        Me.pnEditarPago.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pn2.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.pn4.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.pn3.SuspendLayout()
        Me.pnCuenta.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.pn1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Fuchsia
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(7, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(954, 16)
        Me.Label7.TabIndex = 59
        Me.Label7.Text = "Recibo de Nomina"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnCobros
        '
        Me.pnCobros.Controls.Add(Me.btnEliminarPago)
        Me.pnCobros.Controls.Add(Me.btnAñadirPago)
        Me.pnCobros.Controls.Add(Me.btnModificarPago)
        Me.pnCobros.Controls.Add(Me.pnEditarPago)
        Me.pnCobros.Controls.Add(Me.lvPagos)
        Me.pnCobros.Controls.Add(Me.lbpte)
        Me.pnCobros.Controls.Add(Me.Label1)
        Me.pnCobros.Controls.Add(Me.txtImportePendiente)
        Me.pnCobros.Controls.Add(Me.txtTotalPagado)
        Me.pnCobros.Location = New System.Drawing.Point(507, 46)
        Me.pnCobros.Name = "pnCobros"
        Me.pnCobros.Size = New System.Drawing.Size(455, 360)
        Me.pnCobros.TabIndex = 0
        Me.pnCobros.TabStop = False
        Me.pnCobros.Text = "Pagos"
        '
        'btnEliminarPago
        '
        Me.btnEliminarPago.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarPago.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarPago.Location = New System.Drawing.Point(373, 9)
        Me.btnEliminarPago.Name = "btnEliminarPago"
        Me.btnEliminarPago.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarPago.TabIndex = 2
        Me.btnEliminarPago.UseVisualStyleBackColor = False
        '
        'btnAñadirPago
        '
        Me.btnAñadirPago.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirPago.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirPago.Location = New System.Drawing.Point(425, 9)
        Me.btnAñadirPago.Name = "btnAñadirPago"
        Me.btnAñadirPago.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirPago.TabIndex = 0
        Me.btnAñadirPago.UseVisualStyleBackColor = False
        '
        'btnModificarPago
        '
        Me.btnModificarPago.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarPago.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarPago.Location = New System.Drawing.Point(399, 9)
        Me.btnModificarPago.Name = "btnModificarPago"
        Me.btnModificarPago.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarPago.TabIndex = 1
        Me.btnModificarPago.UseVisualStyleBackColor = False
        '
        'pnEditarPago
        '
        Me.pnEditarPago.Controls.Add(Me.txtFuentePago)
        Me.pnEditarPago.Controls.Add(Me.Label3)
        Me.pnEditarPago.Controls.Add(Me.lbidPago)
        Me.pnEditarPago.Controls.Add(Me.btnCancelarPago)
        Me.pnEditarPago.Controls.Add(Me.btnAceptarPago)
        Me.pnEditarPago.Controls.Add(Me.Label4)
        Me.pnEditarPago.Controls.Add(Me.Label2)
        Me.pnEditarPago.Controls.Add(Me.txtImportePago)
        Me.pnEditarPago.Controls.Add(Me.txtFechaPago)
        Me.pnEditarPago.Location = New System.Drawing.Point(0, 98)
        Me.pnEditarPago.Name = "pnEditarPago"
        Me.pnEditarPago.Size = New System.Drawing.Size(454, 53)
        Me.pnEditarPago.TabIndex = 12
        Me.pnEditarPago.TabStop = False
        Me.pnEditarPago.Visible = False
        '
        'txtFuentePago
        '
        Me.txtFuentePago.FormattingEnabled = True
        Me.txtFuentePago.Location = New System.Drawing.Point(9, 26)
        Me.txtFuentePago.Name = "txtFuentePago"
        Me.txtFuentePago.Size = New System.Drawing.Size(236, 21)
        Me.txtFuentePago.TabIndex = 19
        Me.txtFuentePago.Text = "CAJA"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Forma de pago:"
        '
        'lbidPago
        '
        Me.lbidPago.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidPago.Location = New System.Drawing.Point(403, 9)
        Me.lbidPago.Name = "lbidPago"
        Me.lbidPago.Size = New System.Drawing.Size(30, 13)
        Me.lbidPago.TabIndex = 17
        Me.lbidPago.Visible = False
        '
        'btnCancelarPago
        '
        Me.btnCancelarPago.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarPago.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarPago.Location = New System.Drawing.Point(427, 25)
        Me.btnCancelarPago.Name = "btnCancelarPago"
        Me.btnCancelarPago.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarPago.TabIndex = 16
        Me.btnCancelarPago.UseVisualStyleBackColor = False
        '
        'btnAceptarPago
        '
        Me.btnAceptarPago.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPago.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptarPago.Location = New System.Drawing.Point(404, 25)
        Me.btnAceptarPago.Name = "btnAceptarPago"
        Me.btnAceptarPago.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarPago.TabIndex = 15
        Me.btnAceptarPago.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(323, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Importe:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(248, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "F. pago:"
        '
        'txtImportePago
        '
        Me.txtImportePago.Location = New System.Drawing.Point(323, 27)
        Me.txtImportePago.Name = "txtImportePago"
        Me.txtImportePago.Size = New System.Drawing.Size(76, 20)
        Me.txtImportePago.TabIndex = 7
        Me.txtImportePago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFechaPago
        '
        Me.txtFechaPago.Location = New System.Drawing.Point(249, 27)
        Me.txtFechaPago.Name = "txtFechaPago"
        Me.txtFechaPago.Size = New System.Drawing.Size(70, 20)
        Me.txtFechaPago.TabIndex = 6
        '
        'lvPagos
        '
        Me.lvPagos.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvPagos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader1, Me.ColumnHeader20, Me.ColumnHeader30})
        Me.lvPagos.FullRowSelect = True
        Me.lvPagos.GridLines = True
        Me.lvPagos.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvPagos.HideSelection = False
        Me.lvPagos.Location = New System.Drawing.Point(6, 37)
        Me.lvPagos.Name = "lvPagos"
        Me.lvPagos.Size = New System.Drawing.Size(442, 258)
        Me.lvPagos.TabIndex = 11
        Me.lvPagos.UseCompatibleStateImageBehavior = False
        Me.lvPagos.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "id"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Forma"
        Me.ColumnHeader1.Width = 230
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Fecha"
        Me.ColumnHeader20.Width = 100
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "Importe"
        Me.ColumnHeader30.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader30.Width = 90
        '
        'lbpte
        '
        Me.lbpte.BackColor = System.Drawing.Color.Red
        Me.lbpte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbpte.ForeColor = System.Drawing.Color.White
        Me.lbpte.Location = New System.Drawing.Point(6, 329)
        Me.lbpte.Name = "lbpte"
        Me.lbpte.Size = New System.Drawing.Size(321, 20)
        Me.lbpte.TabIndex = 10
        Me.lbpte.Text = "Importe Pendiente:"
        Me.lbpte.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 304)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Total pagado:"
        '
        'txtImportePendiente
        '
        Me.txtImportePendiente.Enabled = False
        Me.txtImportePendiente.Location = New System.Drawing.Point(333, 329)
        Me.txtImportePendiente.Name = "txtImportePendiente"
        Me.txtImportePendiente.Size = New System.Drawing.Size(97, 20)
        Me.txtImportePendiente.TabIndex = 6
        Me.txtImportePendiente.Text = "0,00"
        Me.txtImportePendiente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalPagado
        '
        Me.txtTotalPagado.Enabled = False
        Me.txtTotalPagado.Location = New System.Drawing.Point(332, 301)
        Me.txtTotalPagado.Name = "txtTotalPagado"
        Me.txtTotalPagado.Size = New System.Drawing.Size(97, 20)
        Me.txtTotalPagado.TabIndex = 6
        Me.txtTotalPagado.Text = "0,00"
        Me.txtTotalPagado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(969, 25)
        Me.ToolStrip1.TabIndex = 57
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.lbidRecibo)
        Me.Panel1.Controls.Add(Me.pn2)
        Me.Panel1.Controls.Add(Me.pn4)
        Me.Panel1.Controls.Add(Me.pn3)
        Me.Panel1.Controls.Add(Me.pn1)
        Me.Panel1.Location = New System.Drawing.Point(8, 52)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(493, 354)
        Me.Panel1.TabIndex = 1
        '
        'lbidRecibo
        '
        Me.lbidRecibo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidRecibo.Location = New System.Drawing.Point(307, 249)
        Me.lbidRecibo.Name = "lbidRecibo"
        Me.lbidRecibo.Size = New System.Drawing.Size(29, 17)
        Me.lbidRecibo.TabIndex = 1
        Me.lbidRecibo.Visible = False
        '
        'pn2
        '
        Me.pn2.BackColor = System.Drawing.Color.White
        Me.pn2.Controls.Add(Me.GroupBox10)
        Me.pn2.Location = New System.Drawing.Point(5, 101)
        Me.pn2.Name = "pn2"
        Me.pn2.Size = New System.Drawing.Size(482, 91)
        Me.pn2.TabIndex = 0
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.lbConcepto)
        Me.GroupBox10.Location = New System.Drawing.Point(5, 1)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(470, 82)
        Me.GroupBox10.TabIndex = 0
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Concepto"
        '
        'lbConcepto
        '
        Me.lbConcepto.Location = New System.Drawing.Point(22, 19)
        Me.lbConcepto.Name = "lbConcepto"
        Me.lbConcepto.Size = New System.Drawing.Size(430, 50)
        Me.lbConcepto.TabIndex = 0
        '
        'pn4
        '
        Me.pn4.BackColor = System.Drawing.Color.White
        Me.pn4.Controls.Add(Me.GroupBox8)
        Me.pn4.Location = New System.Drawing.Point(5, 249)
        Me.pn4.Name = "pn4"
        Me.pn4.Size = New System.Drawing.Size(296, 99)
        Me.pn4.TabIndex = 0
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.lbIdObrero)
        Me.GroupBox8.Controls.Add(Me.lbPoblacion)
        Me.GroupBox8.Controls.Add(Me.lbdireccion)
        Me.GroupBox8.Controls.Add(Me.lbCif)
        Me.GroupBox8.Controls.Add(Me.lbempresa)
        Me.GroupBox8.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(283, 90)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Nombre y domicilio del pagador"
        '
        'lbIdObrero
        '
        Me.lbIdObrero.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdObrero.Location = New System.Drawing.Point(248, 0)
        Me.lbIdObrero.Name = "lbIdObrero"
        Me.lbIdObrero.Size = New System.Drawing.Size(29, 17)
        Me.lbIdObrero.TabIndex = 1
        Me.lbIdObrero.Visible = False
        '
        'lbPoblacion
        '
        Me.lbPoblacion.Location = New System.Drawing.Point(25, 69)
        Me.lbPoblacion.Name = "lbPoblacion"
        Me.lbPoblacion.Size = New System.Drawing.Size(241, 15)
        Me.lbPoblacion.TabIndex = 32
        '
        'lbdireccion
        '
        Me.lbdireccion.Location = New System.Drawing.Point(25, 54)
        Me.lbdireccion.Name = "lbdireccion"
        Me.lbdireccion.Size = New System.Drawing.Size(241, 15)
        Me.lbdireccion.TabIndex = 33
        '
        'lbCif
        '
        Me.lbCif.Location = New System.Drawing.Point(25, 24)
        Me.lbCif.Name = "lbCif"
        Me.lbCif.Size = New System.Drawing.Size(241, 15)
        Me.lbCif.TabIndex = 34
        '
        'lbempresa
        '
        Me.lbempresa.Location = New System.Drawing.Point(25, 39)
        Me.lbempresa.Name = "lbempresa"
        Me.lbempresa.Size = New System.Drawing.Size(241, 15)
        Me.lbempresa.TabIndex = 34
        '
        'pn3
        '
        Me.pn3.BackColor = System.Drawing.Color.White
        Me.pn3.Controls.Add(Me.pnCuenta)
        Me.pn3.Controls.Add(Me.GroupBox11)
        Me.pn3.Location = New System.Drawing.Point(5, 195)
        Me.pn3.Name = "pn3"
        Me.pn3.Size = New System.Drawing.Size(482, 51)
        Me.pn3.TabIndex = 0
        '
        'pnCuenta
        '
        Me.pnCuenta.Controls.Add(Me.btnCambiarCuenta)
        Me.pnCuenta.Controls.Add(Me.txtCcc6)
        Me.pnCuenta.Controls.Add(Me.txtCcc1)
        Me.pnCuenta.Controls.Add(Me.txtCcc5)
        Me.pnCuenta.Controls.Add(Me.txtCcc2)
        Me.pnCuenta.Controls.Add(Me.txtCcc4)
        Me.pnCuenta.Controls.Add(Me.txtCcc3)
        Me.pnCuenta.Location = New System.Drawing.Point(228, 3)
        Me.pnCuenta.Name = "pnCuenta"
        Me.pnCuenta.Size = New System.Drawing.Size(247, 42)
        Me.pnCuenta.TabIndex = 1
        Me.pnCuenta.TabStop = False
        Me.pnCuenta.Text = "Numero de cuenta"
        Me.pnCuenta.Visible = False
        '
        'btnCambiarCuenta
        '
        Me.btnCambiarCuenta.BackColor = System.Drawing.SystemColors.Control
        Me.btnCambiarCuenta.Image = My.Resources.Resources.system_quick_restart
        Me.btnCambiarCuenta.Location = New System.Drawing.Point(219, 15)
        Me.btnCambiarCuenta.Name = "btnCambiarCuenta"
        Me.btnCambiarCuenta.Size = New System.Drawing.Size(23, 23)
        Me.btnCambiarCuenta.TabIndex = 49
        Me.btnCambiarCuenta.UseVisualStyleBackColor = False
        '
        'txtCcc6
        '
        Me.txtCcc6.BackColor = System.Drawing.Color.White
        Me.txtCcc6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc6.Location = New System.Drawing.Point(181, 18)
        Me.txtCcc6.MaxLength = 4
        Me.txtCcc6.Name = "txtCcc6"
        Me.txtCcc6.ReadOnly = True
        Me.txtCcc6.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc6.TabIndex = 48
        '
        'txtCcc1
        '
        Me.txtCcc1.BackColor = System.Drawing.Color.White
        Me.txtCcc1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc1.Location = New System.Drawing.Point(7, 18)
        Me.txtCcc1.MaxLength = 4
        Me.txtCcc1.Name = "txtCcc1"
        Me.txtCcc1.ReadOnly = True
        Me.txtCcc1.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc1.TabIndex = 43
        Me.txtCcc1.Text = "ES"
        '
        'txtCcc5
        '
        Me.txtCcc5.BackColor = System.Drawing.Color.White
        Me.txtCcc5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc5.Location = New System.Drawing.Point(146, 18)
        Me.txtCcc5.MaxLength = 4
        Me.txtCcc5.Name = "txtCcc5"
        Me.txtCcc5.ReadOnly = True
        Me.txtCcc5.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc5.TabIndex = 47
        '
        'txtCcc2
        '
        Me.txtCcc2.BackColor = System.Drawing.Color.White
        Me.txtCcc2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc2.Location = New System.Drawing.Point(41, 18)
        Me.txtCcc2.MaxLength = 4
        Me.txtCcc2.Name = "txtCcc2"
        Me.txtCcc2.ReadOnly = True
        Me.txtCcc2.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc2.TabIndex = 44
        '
        'txtCcc4
        '
        Me.txtCcc4.BackColor = System.Drawing.Color.White
        Me.txtCcc4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc4.Location = New System.Drawing.Point(111, 18)
        Me.txtCcc4.MaxLength = 4
        Me.txtCcc4.Name = "txtCcc4"
        Me.txtCcc4.ReadOnly = True
        Me.txtCcc4.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc4.TabIndex = 46
        '
        'txtCcc3
        '
        Me.txtCcc3.BackColor = System.Drawing.Color.White
        Me.txtCcc3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCcc3.Location = New System.Drawing.Point(76, 18)
        Me.txtCcc3.MaxLength = 4
        Me.txtCcc3.Name = "txtCcc3"
        Me.txtCcc3.ReadOnly = True
        Me.txtCcc3.Size = New System.Drawing.Size(32, 13)
        Me.txtCcc3.TabIndex = 45
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.txtFormaPago)
        Me.GroupBox11.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(217, 42)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Forma de pago"
        '
        'txtFormaPago
        '
        Me.txtFormaPago.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtFormaPago.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtFormaPago.FormattingEnabled = True
        Me.txtFormaPago.Items.AddRange(New Object() {"EFECTIVO", "TRANSFERENCIA", "CHEQUE"})
        Me.txtFormaPago.Location = New System.Drawing.Point(10, 15)
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.txtFormaPago.Size = New System.Drawing.Size(198, 21)
        Me.txtFormaPago.TabIndex = 48
        '
        'pn1
        '
        Me.pn1.BackColor = System.Drawing.Color.White
        Me.pn1.Controls.Add(Me.lbTotalRecibo)
        Me.pn1.Controls.Add(Me.GroupBox3)
        Me.pn1.Controls.Add(Me.GroupBox1)
        Me.pn1.Controls.Add(Me.GroupBox5)
        Me.pn1.Location = New System.Drawing.Point(5, 5)
        Me.pn1.Name = "pn1"
        Me.pn1.Size = New System.Drawing.Size(482, 93)
        Me.pn1.TabIndex = 0
        '
        'lbTotalRecibo
        '
        Me.lbTotalRecibo.Location = New System.Drawing.Point(362, 63)
        Me.lbTotalRecibo.Name = "lbTotalRecibo"
        Me.lbTotalRecibo.Size = New System.Drawing.Size(95, 18)
        Me.lbTotalRecibo.TabIndex = 0
        Me.lbTotalRecibo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(350, 47)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(125, 42)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Euros"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbObrero)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(470, 42)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Obrero"
        '
        'lbObrero
        '
        Me.lbObrero.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbObrero.Location = New System.Drawing.Point(22, 15)
        Me.lbObrero.Name = "lbObrero"
        Me.lbObrero.Size = New System.Drawing.Size(418, 25)
        Me.lbObrero.TabIndex = 0
        Me.lbObrero.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lbVencimiento)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 47)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(339, 42)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Vencimiento"
        '
        'lbVencimiento
        '
        Me.lbVencimiento.Location = New System.Drawing.Point(28, 16)
        Me.lbVencimiento.Name = "lbVencimiento"
        Me.lbVencimiento.Size = New System.Drawing.Size(278, 18)
        Me.lbVencimiento.TabIndex = 0
        '
        'frmEditarReciboNomina
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(969, 412)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.pnCobros)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarReciboNomina"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Recibo de Nomina"
        Me.pnCobros.ResumeLayout(False)
        Me.pnCobros.PerformLayout()
        Me.pnEditarPago.ResumeLayout(False)
        Me.pnEditarPago.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.pn2.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.pn4.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.pn3.ResumeLayout(False)
        Me.pnCuenta.ResumeLayout(False)
        Me.pnCuenta.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.pn1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As Label
    Friend WithEvents pnCobros As GroupBox
    Friend WithEvents btnEliminarPago As Button
    Friend WithEvents btnAñadirPago As Button
    Friend WithEvents btnModificarPago As Button
    Friend WithEvents pnEditarPago As GroupBox
    Friend WithEvents txtFuentePago As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lbidPago As Label
    Friend WithEvents btnCancelarPago As Button
    Friend WithEvents btnAceptarPago As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtImportePago As TextBox
    Friend WithEvents txtFechaPago As TextBox
    Friend WithEvents lvPagos As ListView
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader20 As ColumnHeader
    Friend WithEvents ColumnHeader30 As ColumnHeader
    Friend WithEvents lbpte As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtImportePendiente As TextBox
    Friend WithEvents txtTotalPagado As TextBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbidRecibo As Label
    Friend WithEvents pn2 As Panel
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents lbConcepto As Label
    Friend WithEvents pn4 As Panel
    Friend WithEvents GroupBox8 As GroupBox
    Friend WithEvents lbPoblacion As Label
    Friend WithEvents lbdireccion As Label
    Friend WithEvents lbCif As Label
    Friend WithEvents lbempresa As Label
    Friend WithEvents pn3 As Panel
    Friend WithEvents GroupBox11 As GroupBox
    Friend WithEvents pn1 As Panel
    Friend WithEvents lbTotalRecibo As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbObrero As Label
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents lbVencimiento As Label
    Friend WithEvents txtFormaPago As ComboBox
    Friend WithEvents pnCuenta As GroupBox
    Friend WithEvents btnCambiarCuenta As Button
    Friend WithEvents txtCcc6 As TextBox
    Friend WithEvents txtCcc1 As TextBox
    Friend WithEvents txtCcc5 As TextBox
    Friend WithEvents txtCcc2 As TextBox
    Friend WithEvents txtCcc4 As TextBox
    Friend WithEvents txtCcc3 As TextBox
    Friend WithEvents lbIdObrero As Label
End Class
