<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarNominaInterprete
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
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.pnEditor = New System.Windows.Forms.GroupBox()
        Me.lbIdSujeto = New System.Windows.Forms.Label()
        Me.lbId = New System.Windows.Forms.Label()
        Me.pnEditarPartida = New System.Windows.Forms.GroupBox()
        Me.lbIdSubCuenta = New System.Windows.Forms.Label()
        Me.lbAccionApunte = New System.Windows.Forms.Label()
        Me.btnBuscarPartida = New System.Windows.Forms.Button()
        Me.btnCancelarPartida = New System.Windows.Forms.Button()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtModelosAfectados = New System.Windows.Forms.TextBox()
        Me.txtHaber = New System.Windows.Forms.TextBox()
        Me.txtDebe = New System.Windows.Forms.TextBox()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.txtDescripcionCuenta = New System.Windows.Forms.TextBox()
        Me.txtSubcuenta = New System.Windows.Forms.TextBox()
        Me.btnEliminarPartida = New System.Windows.Forms.Button()
        Me.lbSaldoDescuadre = New System.Windows.Forms.Label()
        Me.lbSaldoHaber = New System.Windows.Forms.Label()
        Me.lbSaldoDebe = New System.Windows.Forms.Label()
        Me.btnModificarPartida = New System.Windows.Forms.Button()
        Me.btnAñadirApunte = New System.Windows.Forms.Button()
        Me.lvAsiento = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAñadirDocumento = New System.Windows.Forms.Button()
        Me.lvInterprete = New System.Windows.Forms.ListView()
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.gbInterprete = New System.Windows.Forms.GroupBox()
        Me.pnPaginas = New System.Windows.Forms.Panel()
        Me.pnPaginasInfo = New System.Windows.Forms.Panel()
        Me.chAuto = New System.Windows.Forms.CheckBox()
        Me.lbTipoPdf = New System.Windows.Forms.Label()
        Me.btnPaginaMenos = New System.Windows.Forms.Button()
        Me.btnMaginaMas = New System.Windows.Forms.Button()
        Me.lbTotalPaginas = New System.Windows.Forms.Label()
        Me.lbPagina = New System.Windows.Forms.Label()
        Me.lbPatron = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbInterprete = New System.Windows.Forms.Label()
        Me.lbFila = New System.Windows.Forms.Label()
        Me.pbInterprete = New System.Windows.Forms.PictureBox()
        Me.lbIdDuplicada = New System.Windows.Forms.Label()
        Me.btnInterpretar = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnEliminarDocumento = New System.Windows.Forms.Button()
        Me.btnDescargarDocumento = New System.Windows.Forms.Button()
        Me.gbControlesInterprete = New System.Windows.Forms.GroupBox()
        Me.btnRecortar = New System.Windows.Forms.Button()
        Me.gb1.SuspendLayout()
        Me.pnEditor.SuspendLayout()
        Me.pnEditarPartida.SuspendLayout()
        Me.gbInterprete.SuspendLayout()
        Me.pnPaginas.SuspendLayout()
        Me.pnPaginasInfo.SuspendLayout()
        CType(Me.pbInterprete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbControlesInterprete.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(60, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(932, 21)
        Me.txtActividad.TabIndex = 14
        Me.txtActividad.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Actividad:"
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.Label6)
        Me.gb1.Controls.Add(Me.txtFecha)
        Me.gb1.Controls.Add(Me.lbejercicio)
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Location = New System.Drawing.Point(5, 2)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(1120, 40)
        Me.gb1.TabIndex = 0
        Me.gb1.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(1010, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 73
        Me.Label6.Text = "Fecha:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(1050, 14)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 0
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(1084, 17)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 72
        '
        'pnEditor
        '
        Me.pnEditor.Controls.Add(Me.lbIdSujeto)
        Me.pnEditor.Controls.Add(Me.lbId)
        Me.pnEditor.Controls.Add(Me.pnEditarPartida)
        Me.pnEditor.Controls.Add(Me.btnEliminarPartida)
        Me.pnEditor.Controls.Add(Me.lbSaldoDescuadre)
        Me.pnEditor.Controls.Add(Me.lbSaldoHaber)
        Me.pnEditor.Controls.Add(Me.lbSaldoDebe)
        Me.pnEditor.Controls.Add(Me.btnModificarPartida)
        Me.pnEditor.Controls.Add(Me.btnAñadirApunte)
        Me.pnEditor.Controls.Add(Me.lvAsiento)
        Me.pnEditor.Location = New System.Drawing.Point(5, 42)
        Me.pnEditor.Name = "pnEditor"
        Me.pnEditor.Size = New System.Drawing.Size(1120, 253)
        Me.pnEditor.TabIndex = 1
        Me.pnEditor.TabStop = False
        '
        'lbIdSujeto
        '
        Me.lbIdSujeto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSujeto.Location = New System.Drawing.Point(542, 16)
        Me.lbIdSujeto.Name = "lbIdSujeto"
        Me.lbIdSujeto.Size = New System.Drawing.Size(27, 15)
        Me.lbIdSujeto.TabIndex = 61
        Me.lbIdSujeto.Visible = False
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(509, 16)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(27, 15)
        Me.lbId.TabIndex = 62
        Me.lbId.Visible = False
        '
        'pnEditarPartida
        '
        Me.pnEditarPartida.Controls.Add(Me.lbIdSubCuenta)
        Me.pnEditarPartida.Controls.Add(Me.lbAccionApunte)
        Me.pnEditarPartida.Controls.Add(Me.btnBuscarPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnCancelarPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnAceptarPartida)
        Me.pnEditarPartida.Controls.Add(Me.Label5)
        Me.pnEditarPartida.Controls.Add(Me.Label3)
        Me.pnEditarPartida.Controls.Add(Me.Label2)
        Me.pnEditarPartida.Controls.Add(Me.Label1)
        Me.pnEditarPartida.Controls.Add(Me.Label4)
        Me.pnEditarPartida.Controls.Add(Me.txtModelosAfectados)
        Me.pnEditarPartida.Controls.Add(Me.txtHaber)
        Me.pnEditarPartida.Controls.Add(Me.txtDebe)
        Me.pnEditarPartida.Controls.Add(Me.txtConcepto)
        Me.pnEditarPartida.Controls.Add(Me.txtDescripcionCuenta)
        Me.pnEditarPartida.Controls.Add(Me.txtSubcuenta)
        Me.pnEditarPartida.Location = New System.Drawing.Point(0, 86)
        Me.pnEditarPartida.Name = "pnEditarPartida"
        Me.pnEditarPartida.Size = New System.Drawing.Size(1120, 55)
        Me.pnEditarPartida.TabIndex = 11
        Me.pnEditarPartida.TabStop = False
        Me.pnEditarPartida.Visible = False
        '
        'lbIdSubCuenta
        '
        Me.lbIdSubCuenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubCuenta.Location = New System.Drawing.Point(49, 0)
        Me.lbIdSubCuenta.Name = "lbIdSubCuenta"
        Me.lbIdSubCuenta.Size = New System.Drawing.Size(27, 15)
        Me.lbIdSubCuenta.TabIndex = 2
        Me.lbIdSubCuenta.Visible = False
        '
        'lbAccionApunte
        '
        Me.lbAccionApunte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAccionApunte.Location = New System.Drawing.Point(121, 0)
        Me.lbAccionApunte.Name = "lbAccionApunte"
        Me.lbAccionApunte.Size = New System.Drawing.Size(124, 15)
        Me.lbAccionApunte.TabIndex = 2
        Me.lbAccionApunte.Visible = False
        '
        'btnBuscarPartida
        '
        Me.btnBuscarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarPartida.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarPartida.Location = New System.Drawing.Point(341, 28)
        Me.btnBuscarPartida.Name = "btnBuscarPartida"
        Me.btnBuscarPartida.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarPartida.TabIndex = 19
        Me.btnBuscarPartida.UseVisualStyleBackColor = False
        '
        'btnCancelarPartida
        '
        Me.btnCancelarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarPartida.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarPartida.Location = New System.Drawing.Point(1089, 26)
        Me.btnCancelarPartida.Name = "btnCancelarPartida"
        Me.btnCancelarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarPartida.TabIndex = 13
        Me.btnCancelarPartida.UseVisualStyleBackColor = False
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptarPartida.Location = New System.Drawing.Point(1066, 26)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarPartida.TabIndex = 12
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(894, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Modelos Afectados"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(799, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Haber"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(704, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Debe"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(365, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Concepto"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(2, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Cuenta"
        '
        'txtModelosAfectados
        '
        Me.txtModelosAfectados.Enabled = False
        Me.txtModelosAfectados.Location = New System.Drawing.Point(897, 28)
        Me.txtModelosAfectados.Name = "txtModelosAfectados"
        Me.txtModelosAfectados.Size = New System.Drawing.Size(163, 20)
        Me.txtModelosAfectados.TabIndex = 11
        Me.txtModelosAfectados.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHaber
        '
        Me.txtHaber.Location = New System.Drawing.Point(802, 28)
        Me.txtHaber.Name = "txtHaber"
        Me.txtHaber.Size = New System.Drawing.Size(89, 20)
        Me.txtHaber.TabIndex = 11
        Me.txtHaber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDebe
        '
        Me.txtDebe.Location = New System.Drawing.Point(707, 28)
        Me.txtDebe.Name = "txtDebe"
        Me.txtDebe.Size = New System.Drawing.Size(89, 20)
        Me.txtDebe.TabIndex = 10
        Me.txtDebe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConcepto
        '
        Me.txtConcepto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtConcepto.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtConcepto.Location = New System.Drawing.Point(367, 28)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(334, 20)
        Me.txtConcepto.TabIndex = 9
        '
        'txtDescripcionCuenta
        '
        Me.txtDescripcionCuenta.Enabled = False
        Me.txtDescripcionCuenta.Location = New System.Drawing.Point(87, 28)
        Me.txtDescripcionCuenta.Name = "txtDescripcionCuenta"
        Me.txtDescripcionCuenta.Size = New System.Drawing.Size(255, 20)
        Me.txtDescripcionCuenta.TabIndex = 7
        '
        'txtSubcuenta
        '
        Me.txtSubcuenta.Location = New System.Drawing.Point(3, 28)
        Me.txtSubcuenta.Name = "txtSubcuenta"
        Me.txtSubcuenta.Size = New System.Drawing.Size(83, 20)
        Me.txtSubcuenta.TabIndex = 6
        '
        'btnEliminarPartida
        '
        Me.btnEliminarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarPartida.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarPartida.Location = New System.Drawing.Point(1039, 12)
        Me.btnEliminarPartida.Name = "btnEliminarPartida"
        Me.btnEliminarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarPartida.TabIndex = 2
        Me.btnEliminarPartida.UseVisualStyleBackColor = False
        '
        'lbSaldoDescuadre
        '
        Me.lbSaldoDescuadre.ForeColor = System.Drawing.Color.Red
        Me.lbSaldoDescuadre.Location = New System.Drawing.Point(907, 231)
        Me.lbSaldoDescuadre.Name = "lbSaldoDescuadre"
        Me.lbSaldoDescuadre.Size = New System.Drawing.Size(86, 15)
        Me.lbSaldoDescuadre.TabIndex = 2
        Me.lbSaldoDescuadre.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbSaldoHaber
        '
        Me.lbSaldoHaber.Location = New System.Drawing.Point(817, 231)
        Me.lbSaldoHaber.Name = "lbSaldoHaber"
        Me.lbSaldoHaber.Size = New System.Drawing.Size(89, 15)
        Me.lbSaldoHaber.TabIndex = 2
        Me.lbSaldoHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbSaldoDebe
        '
        Me.lbSaldoDebe.Location = New System.Drawing.Point(725, 231)
        Me.lbSaldoDebe.Name = "lbSaldoDebe"
        Me.lbSaldoDebe.Size = New System.Drawing.Size(89, 15)
        Me.lbSaldoDebe.TabIndex = 2
        Me.lbSaldoDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnModificarPartida
        '
        Me.btnModificarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarPartida.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarPartida.Location = New System.Drawing.Point(1064, 12)
        Me.btnModificarPartida.Name = "btnModificarPartida"
        Me.btnModificarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarPartida.TabIndex = 1
        Me.btnModificarPartida.UseVisualStyleBackColor = False
        '
        'btnAñadirApunte
        '
        Me.btnAñadirApunte.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirApunte.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirApunte.Location = New System.Drawing.Point(1088, 12)
        Me.btnAñadirApunte.Name = "btnAñadirApunte"
        Me.btnAñadirApunte.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirApunte.TabIndex = 0
        Me.btnAñadirApunte.UseVisualStyleBackColor = False
        '
        'lvAsiento
        '
        Me.lvAsiento.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvAsiento.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader6, Me.ColumnHeader3, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader7})
        Me.lvAsiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvAsiento.FullRowSelect = True
        Me.lvAsiento.GridLines = True
        Me.lvAsiento.HideSelection = False
        Me.lvAsiento.Location = New System.Drawing.Point(6, 52)
        Me.lvAsiento.Name = "lvAsiento"
        Me.lvAsiento.Size = New System.Drawing.Size(1105, 178)
        Me.lvAsiento.TabIndex = 60
        Me.lvAsiento.UseCompatibleStateImageBehavior = False
        Me.lvAsiento.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "idcuenta"
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Cuenta"
        Me.ColumnHeader3.Width = 360
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Concepto"
        Me.ColumnHeader2.Width = 360
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Debe"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 90
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Haber"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 90
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Modelos afectados"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 180
        '
        'btnAñadirDocumento
        '
        Me.btnAñadirDocumento.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirDocumento.Location = New System.Drawing.Point(1098, 301)
        Me.btnAñadirDocumento.Name = "btnAñadirDocumento"
        Me.btnAñadirDocumento.Size = New System.Drawing.Size(26, 23)
        Me.btnAñadirDocumento.TabIndex = 117
        Me.btnAñadirDocumento.UseVisualStyleBackColor = True
        '
        'lvInterprete
        '
        Me.lvInterprete.AllowDrop = True
        Me.lvInterprete.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader8})
        Me.lvInterprete.FullRowSelect = True
        Me.lvInterprete.GridLines = True
        Me.lvInterprete.HideSelection = False
        Me.lvInterprete.Location = New System.Drawing.Point(5, 301)
        Me.lvInterprete.Name = "lvInterprete"
        Me.lvInterprete.Size = New System.Drawing.Size(1120, 356)
        Me.lvInterprete.TabIndex = 116
        Me.lvInterprete.UseCompatibleStateImageBehavior = False
        Me.lvInterprete.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = ""
        Me.ColumnHeader13.Width = 0
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Fecha"
        Me.ColumnHeader14.Width = 70
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Documento"
        Me.ColumnHeader15.Width = 450
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Incidencia"
        Me.ColumnHeader16.Width = 580
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "idDuplicado"
        Me.ColumnHeader8.Width = 0
        '
        'gbInterprete
        '
        Me.gbInterprete.BackColor = System.Drawing.Color.White
        Me.gbInterprete.Controls.Add(Me.pnPaginas)
        Me.gbInterprete.Controls.Add(Me.lbFila)
        Me.gbInterprete.Controls.Add(Me.pbInterprete)
        Me.gbInterprete.Controls.Add(Me.lbIdDuplicada)
        Me.gbInterprete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbInterprete.ForeColor = System.Drawing.Color.Blue
        Me.gbInterprete.Location = New System.Drawing.Point(1131, 2)
        Me.gbInterprete.Name = "gbInterprete"
        Me.gbInterprete.Size = New System.Drawing.Size(463, 655)
        Me.gbInterprete.TabIndex = 118
        Me.gbInterprete.TabStop = False
        '
        'pnPaginas
        '
        Me.pnPaginas.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pnPaginas.Controls.Add(Me.pnPaginasInfo)
        Me.pnPaginas.Controls.Add(Me.lbPatron)
        Me.pnPaginas.Controls.Add(Me.Label7)
        Me.pnPaginas.Controls.Add(Me.lbInterprete)
        Me.pnPaginas.Location = New System.Drawing.Point(6, 34)
        Me.pnPaginas.Name = "pnPaginas"
        Me.pnPaginas.Size = New System.Drawing.Size(452, 19)
        Me.pnPaginas.TabIndex = 115
        '
        'pnPaginasInfo
        '
        Me.pnPaginasInfo.Controls.Add(Me.chAuto)
        Me.pnPaginasInfo.Controls.Add(Me.lbTipoPdf)
        Me.pnPaginasInfo.Controls.Add(Me.btnPaginaMenos)
        Me.pnPaginasInfo.Controls.Add(Me.btnMaginaMas)
        Me.pnPaginasInfo.Controls.Add(Me.lbTotalPaginas)
        Me.pnPaginasInfo.Controls.Add(Me.lbPagina)
        Me.pnPaginasInfo.Location = New System.Drawing.Point(253, 0)
        Me.pnPaginasInfo.Name = "pnPaginasInfo"
        Me.pnPaginasInfo.Size = New System.Drawing.Size(198, 20)
        Me.pnPaginasInfo.TabIndex = 85
        '
        'chAuto
        '
        Me.chAuto.AutoSize = True
        Me.chAuto.Checked = True
        Me.chAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chAuto.Location = New System.Drawing.Point(146, 3)
        Me.chAuto.Name = "chAuto"
        Me.chAuto.Size = New System.Drawing.Size(48, 16)
        Me.chAuto.TabIndex = 2
        Me.chAuto.Text = "Auto"
        Me.chAuto.UseVisualStyleBackColor = True
        '
        'lbTipoPdf
        '
        Me.lbTipoPdf.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipoPdf.Location = New System.Drawing.Point(6, 5)
        Me.lbTipoPdf.Name = "lbTipoPdf"
        Me.lbTipoPdf.Size = New System.Drawing.Size(51, 10)
        Me.lbTipoPdf.TabIndex = 84
        Me.lbTipoPdf.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnPaginaMenos
        '
        Me.btnPaginaMenos.Image = My.Resources.Resources._1leftarrow
        Me.btnPaginaMenos.Location = New System.Drawing.Point(60, 1)
        Me.btnPaginaMenos.Name = "btnPaginaMenos"
        Me.btnPaginaMenos.Size = New System.Drawing.Size(20, 20)
        Me.btnPaginaMenos.TabIndex = 0
        Me.btnPaginaMenos.UseVisualStyleBackColor = True
        '
        'btnMaginaMas
        '
        Me.btnMaginaMas.Image = My.Resources.Resources.arrow_right
        Me.btnMaginaMas.Location = New System.Drawing.Point(93, 1)
        Me.btnMaginaMas.Name = "btnMaginaMas"
        Me.btnMaginaMas.Size = New System.Drawing.Size(20, 20)
        Me.btnMaginaMas.TabIndex = 0
        Me.btnMaginaMas.UseVisualStyleBackColor = True
        '
        'lbTotalPaginas
        '
        Me.lbTotalPaginas.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalPaginas.Location = New System.Drawing.Point(113, 5)
        Me.lbTotalPaginas.Name = "lbTotalPaginas"
        Me.lbTotalPaginas.Size = New System.Drawing.Size(22, 10)
        Me.lbTotalPaginas.TabIndex = 1
        Me.lbTotalPaginas.Text = "/10"
        Me.lbTotalPaginas.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbPagina
        '
        Me.lbPagina.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPagina.Location = New System.Drawing.Point(80, 5)
        Me.lbPagina.Name = "lbPagina"
        Me.lbPagina.Size = New System.Drawing.Size(11, 10)
        Me.lbPagina.TabIndex = 1
        Me.lbPagina.Text = "1"
        Me.lbPagina.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbPatron
        '
        Me.lbPatron.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lbPatron.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbPatron.Location = New System.Drawing.Point(3, 2)
        Me.lbPatron.Name = "lbPatron"
        Me.lbPatron.Size = New System.Drawing.Size(88, 15)
        Me.lbPatron.TabIndex = 1
        Me.lbPatron.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(92, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(10, 15)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = ":"
        '
        'lbInterprete
        '
        Me.lbInterprete.AutoSize = True
        Me.lbInterprete.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lbInterprete.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInterprete.Location = New System.Drawing.Point(103, 2)
        Me.lbInterprete.Name = "lbInterprete"
        Me.lbInterprete.Size = New System.Drawing.Size(0, 15)
        Me.lbInterprete.TabIndex = 1
        '
        'lbFila
        '
        Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFila.Location = New System.Drawing.Point(88, 0)
        Me.lbFila.Name = "lbFila"
        Me.lbFila.Size = New System.Drawing.Size(27, 21)
        Me.lbFila.TabIndex = 114
        Me.lbFila.Visible = False
        '
        'pbInterprete
        '
        Me.pbInterprete.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pbInterprete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbInterprete.Location = New System.Drawing.Point(6, 12)
        Me.pbInterprete.Name = "pbInterprete"
        Me.pbInterprete.Size = New System.Drawing.Size(452, 639)
        Me.pbInterprete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbInterprete.TabIndex = 109
        Me.pbInterprete.TabStop = False
        '
        'lbIdDuplicada
        '
        Me.lbIdDuplicada.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdDuplicada.Location = New System.Drawing.Point(6, 0)
        Me.lbIdDuplicada.Name = "lbIdDuplicada"
        Me.lbIdDuplicada.Size = New System.Drawing.Size(30, 18)
        Me.lbIdDuplicada.TabIndex = 84
        Me.lbIdDuplicada.Visible = False
        '
        'btnInterpretar
        '
        Me.btnInterpretar.Image = My.Resources.Resources.edit_find_and_replace_2
        Me.btnInterpretar.Location = New System.Drawing.Point(6, 13)
        Me.btnInterpretar.Name = "btnInterpretar"
        Me.btnInterpretar.Size = New System.Drawing.Size(30, 30)
        Me.btnInterpretar.TabIndex = 107
        Me.btnInterpretar.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(6, 121)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(30, 30)
        Me.btnAceptar.TabIndex = 107
        Me.btnAceptar.UseVisualStyleBackColor = True
        '
        'btnEliminarDocumento
        '
        Me.btnEliminarDocumento.Image = My.Resources.Resources.edit_delete_21
        Me.btnEliminarDocumento.Location = New System.Drawing.Point(6, 85)
        Me.btnEliminarDocumento.Name = "btnEliminarDocumento"
        Me.btnEliminarDocumento.Size = New System.Drawing.Size(30, 30)
        Me.btnEliminarDocumento.TabIndex = 107
        Me.btnEliminarDocumento.UseVisualStyleBackColor = True
        '
        'btnDescargarDocumento
        '
        Me.btnDescargarDocumento.Image = My.Resources.Resources.document_open_51
        Me.btnDescargarDocumento.Location = New System.Drawing.Point(6, 49)
        Me.btnDescargarDocumento.Name = "btnDescargarDocumento"
        Me.btnDescargarDocumento.Size = New System.Drawing.Size(30, 30)
        Me.btnDescargarDocumento.TabIndex = 107
        Me.btnDescargarDocumento.UseVisualStyleBackColor = True
        '
        'gbControlesInterprete
        '
        Me.gbControlesInterprete.Controls.Add(Me.btnInterpretar)
        Me.gbControlesInterprete.Controls.Add(Me.btnRecortar)
        Me.gbControlesInterprete.Controls.Add(Me.btnAceptar)
        Me.gbControlesInterprete.Controls.Add(Me.btnDescargarDocumento)
        Me.gbControlesInterprete.Controls.Add(Me.btnEliminarDocumento)
        Me.gbControlesInterprete.Location = New System.Drawing.Point(1600, 2)
        Me.gbControlesInterprete.Name = "gbControlesInterprete"
        Me.gbControlesInterprete.Size = New System.Drawing.Size(40, 655)
        Me.gbControlesInterprete.TabIndex = 119
        Me.gbControlesInterprete.TabStop = False
        '
        'btnRecortar
        '
        Me.btnRecortar.Image = My.Resources.Resources.edit_cut_3
        Me.btnRecortar.Location = New System.Drawing.Point(4, 621)
        Me.btnRecortar.Name = "btnRecortar"
        Me.btnRecortar.Size = New System.Drawing.Size(30, 30)
        Me.btnRecortar.TabIndex = 107
        Me.btnRecortar.UseVisualStyleBackColor = True
        '
        'frmEditarNominaInterprete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1650, 669)
        Me.Controls.Add(Me.gbControlesInterprete)
        Me.Controls.Add(Me.gbInterprete)
        Me.Controls.Add(Me.btnAñadirDocumento)
        Me.Controls.Add(Me.lvInterprete)
        Me.Controls.Add(Me.pnEditor)
        Me.Controls.Add(Me.gb1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarNominaInterprete"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Interprete Nominas"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.pnEditor.ResumeLayout(False)
        Me.pnEditarPartida.ResumeLayout(False)
        Me.pnEditarPartida.PerformLayout()
        Me.gbInterprete.ResumeLayout(False)
        Me.pnPaginas.ResumeLayout(False)
        Me.pnPaginas.PerformLayout()
        Me.pnPaginasInfo.ResumeLayout(False)
        Me.pnPaginasInfo.PerformLayout()
        CType(Me.pbInterprete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbControlesInterprete.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents pnEditor As GroupBox
    Friend WithEvents pnEditarPartida As GroupBox
    Friend WithEvents lbIdSubCuenta As Label
    Friend WithEvents lbAccionApunte As Label
    Friend WithEvents btnBuscarPartida As Button
    Friend WithEvents btnCancelarPartida As Button
    Friend WithEvents btnAceptarPartida As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtModelosAfectados As TextBox
    Friend WithEvents txtHaber As TextBox
    Friend WithEvents txtDebe As TextBox
    Friend WithEvents txtConcepto As TextBox
    Friend WithEvents txtDescripcionCuenta As TextBox
    Friend WithEvents txtSubcuenta As TextBox
    Friend WithEvents btnEliminarPartida As Button
    Friend WithEvents lbSaldoDescuadre As Label
    Friend WithEvents lbSaldoHaber As Label
    Friend WithEvents lbSaldoDebe As Label
    Friend WithEvents btnModificarPartida As Button
    Friend WithEvents btnAñadirApunte As Button
    Friend WithEvents lvAsiento As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents lbIdSujeto As Label
    Friend WithEvents btnAñadirDocumento As Button
    Friend WithEvents lvInterprete As ListView
    Friend WithEvents ColumnHeader13 As ColumnHeader
    Friend WithEvents ColumnHeader14 As ColumnHeader
    Friend WithEvents ColumnHeader15 As ColumnHeader
    Friend WithEvents ColumnHeader16 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents gbInterprete As GroupBox
    Friend WithEvents pnPaginas As Panel
    Friend WithEvents lbTipoPdf As Label
    Friend WithEvents chAuto As CheckBox
    Friend WithEvents lbTotalPaginas As Label
    Friend WithEvents lbPagina As Label
    Friend WithEvents btnMaginaMas As Button
    Friend WithEvents btnPaginaMenos As Button
    Friend WithEvents lbFila As Label
    Friend WithEvents btnInterpretar As Button
    Friend WithEvents btnAceptar As Button
    Friend WithEvents btnEliminarDocumento As Button
    Friend WithEvents btnDescargarDocumento As Button
    Friend WithEvents pbInterprete As PictureBox
    Friend WithEvents lbInterprete As Label
    Friend WithEvents lbIdDuplicada As Label
    Friend WithEvents gbControlesInterprete As GroupBox
    Friend WithEvents pnPaginasInfo As Panel
    Friend WithEvents lbPatron As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents btnRecortar As Button
    Friend WithEvents lbId As Label
End Class
