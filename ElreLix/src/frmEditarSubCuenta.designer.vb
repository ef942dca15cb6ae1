<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarSubCuenta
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
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.lbOrigen = New System.Windows.Forms.Label()
        Me.lbDescripcionCuenta = New System.Windows.Forms.Label()
        Me.lbidOrigen = New System.Windows.Forms.Label()
        Me.lbIdCuenta = New System.Windows.Forms.Label()
        Me.lbId = New System.Windows.Forms.Label()
        Me.txtConceptoSubCuenta = New System.Windows.Forms.TextBox()
        Me.lbConcepto = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSubCuenta = New System.Windows.Forms.TextBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.gbSolicitudDatos = New System.Windows.Forms.GroupBox()
        Me.btnBuscarOrigenDatos = New System.Windows.Forms.Button()
        Me.lbCifOrigen = New System.Windows.Forms.Label()
        Me.txtCifOrigen = New System.Windows.Forms.TextBox()
        Me.lbPoblacionOrigen = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbdireccionOrigen = New System.Windows.Forms.Label()
        Me.lbNombreOrigen = New System.Windows.Forms.Label()
        Me.gbSolicitudIban = New System.Windows.Forms.GroupBox()
        Me.txtNombreBanco = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.btnBuscarOrigenIban = New System.Windows.Forms.Button()
        Me.txtCcc6 = New System.Windows.Forms.TextBox()
        Me.txtCcc1 = New System.Windows.Forms.TextBox()
        Me.txtCcc5 = New System.Windows.Forms.TextBox()
        Me.txtCcc2 = New System.Windows.Forms.TextBox()
        Me.txtCcc4 = New System.Windows.Forms.TextBox()
        Me.txtCcc3 = New System.Windows.Forms.TextBox()
        Me.gbFactura = New System.Windows.Forms.GroupBox()
        Me.txtTipoOperacion = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtRet = New System.Windows.Forms.ComboBox()
        Me.txtIva = New System.Windows.Forms.ComboBox()
        Me.lbTipoRetencion = New System.Windows.Forms.Label()
        Me.lbtipoIva = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbIdCuentaContrapartida = New System.Windows.Forms.Label()
        Me.lbIdSubcuentaContrapartida = New System.Windows.Forms.Label()
        Me.txtSubcuentaContrapartida = New System.Windows.Forms.TextBox()
        Me.btnBuscarContrapartida = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtConceptoCuentaContrapartida = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRe = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtModelos = New System.Windows.Forms.TextBox()
        Me.gb1.SuspendLayout()
        Me.gbSolicitudDatos.SuspendLayout()
        Me.gbSolicitudIban.SuspendLayout()
        Me.gbFactura.SuspendLayout()
        Me.SuspendLayout()
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.lbOrigen)
        Me.gb1.Controls.Add(Me.lbDescripcionCuenta)
        Me.gb1.Controls.Add(Me.lbidOrigen)
        Me.gb1.Controls.Add(Me.lbIdCuenta)
        Me.gb1.Controls.Add(Me.lbId)
        Me.gb1.Controls.Add(Me.txtConceptoSubCuenta)
        Me.gb1.Controls.Add(Me.lbConcepto)
        Me.gb1.Controls.Add(Me.Label1)
        Me.gb1.Controls.Add(Me.txtSubCuenta)
        Me.gb1.Location = New System.Drawing.Point(7, 4)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(464, 87)
        Me.gb1.TabIndex = 0
        Me.gb1.TabStop = False
        '
        'lbOrigen
        '
        Me.lbOrigen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbOrigen.Location = New System.Drawing.Point(203, -1)
        Me.lbOrigen.Name = "lbOrigen"
        Me.lbOrigen.Size = New System.Drawing.Size(83, 15)
        Me.lbOrigen.TabIndex = 3
        Me.lbOrigen.Visible = False
        '
        'lbDescripcionCuenta
        '
        Me.lbDescripcionCuenta.AutoSize = True
        Me.lbDescripcionCuenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescripcionCuenta.Location = New System.Drawing.Point(175, 22)
        Me.lbDescripcionCuenta.Name = "lbDescripcionCuenta"
        Me.lbDescripcionCuenta.Size = New System.Drawing.Size(0, 13)
        Me.lbDescripcionCuenta.TabIndex = 33
        '
        'lbidOrigen
        '
        Me.lbidOrigen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidOrigen.Location = New System.Drawing.Point(292, -1)
        Me.lbidOrigen.Name = "lbidOrigen"
        Me.lbidOrigen.Size = New System.Drawing.Size(27, 15)
        Me.lbidOrigen.TabIndex = 3
        Me.lbidOrigen.Text = "0"
        Me.lbidOrigen.Visible = False
        '
        'lbIdCuenta
        '
        Me.lbIdCuenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdCuenta.Location = New System.Drawing.Point(421, 22)
        Me.lbIdCuenta.Name = "lbIdCuenta"
        Me.lbIdCuenta.Size = New System.Drawing.Size(30, 18)
        Me.lbIdCuenta.TabIndex = 32
        Me.lbIdCuenta.Visible = False
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(421, 0)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(30, 18)
        Me.lbId.TabIndex = 32
        Me.lbId.Visible = False
        '
        'txtConceptoSubCuenta
        '
        Me.txtConceptoSubCuenta.Location = New System.Drawing.Point(75, 46)
        Me.txtConceptoSubCuenta.Name = "txtConceptoSubCuenta"
        Me.txtConceptoSubCuenta.Size = New System.Drawing.Size(376, 20)
        Me.txtConceptoSubCuenta.TabIndex = 1
        '
        'lbConcepto
        '
        Me.lbConcepto.AutoSize = True
        Me.lbConcepto.Location = New System.Drawing.Point(6, 49)
        Me.lbConcepto.Name = "lbConcepto"
        Me.lbConcepto.Size = New System.Drawing.Size(56, 13)
        Me.lbConcepto.TabIndex = 3
        Me.lbConcepto.Text = "Concepto:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "SubCuenta:"
        '
        'txtSubCuenta
        '
        Me.txtSubCuenta.Location = New System.Drawing.Point(75, 17)
        Me.txtSubCuenta.Name = "txtSubCuenta"
        Me.txtSubCuenta.Size = New System.Drawing.Size(87, 20)
        Me.txtSubCuenta.TabIndex = 0
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(-4, -2)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 4
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'gbSolicitudDatos
        '
        Me.gbSolicitudDatos.Controls.Add(Me.btnBuscarOrigenDatos)
        Me.gbSolicitudDatos.Controls.Add(Me.lbCifOrigen)
        Me.gbSolicitudDatos.Controls.Add(Me.txtCifOrigen)
        Me.gbSolicitudDatos.Controls.Add(Me.lbPoblacionOrigen)
        Me.gbSolicitudDatos.Controls.Add(Me.Label2)
        Me.gbSolicitudDatos.Controls.Add(Me.lbdireccionOrigen)
        Me.gbSolicitudDatos.Controls.Add(Me.lbNombreOrigen)
        Me.gbSolicitudDatos.Location = New System.Drawing.Point(477, 4)
        Me.gbSolicitudDatos.Name = "gbSolicitudDatos"
        Me.gbSolicitudDatos.Size = New System.Drawing.Size(425, 87)
        Me.gbSolicitudDatos.TabIndex = 1
        Me.gbSolicitudDatos.TabStop = False
        Me.gbSolicitudDatos.Visible = False
        '
        'btnBuscarOrigenDatos
        '
        Me.btnBuscarOrigenDatos.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarOrigenDatos.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarOrigenDatos.Location = New System.Drawing.Point(149, 14)
        Me.btnBuscarOrigenDatos.Name = "btnBuscarOrigenDatos"
        Me.btnBuscarOrigenDatos.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarOrigenDatos.TabIndex = 31
        Me.btnBuscarOrigenDatos.UseVisualStyleBackColor = False
        '
        'lbCifOrigen
        '
        Me.lbCifOrigen.Location = New System.Drawing.Point(177, 63)
        Me.lbCifOrigen.Name = "lbCifOrigen"
        Me.lbCifOrigen.Size = New System.Drawing.Size(240, 15)
        Me.lbCifOrigen.TabIndex = 4
        '
        'txtCifOrigen
        '
        Me.txtCifOrigen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCifOrigen.Location = New System.Drawing.Point(63, 15)
        Me.txtCifOrigen.Name = "txtCifOrigen"
        Me.txtCifOrigen.Size = New System.Drawing.Size(95, 20)
        Me.txtCifOrigen.TabIndex = 29
        '
        'lbPoblacionOrigen
        '
        Me.lbPoblacionOrigen.Location = New System.Drawing.Point(177, 48)
        Me.lbPoblacionOrigen.Name = "lbPoblacionOrigen"
        Me.lbPoblacionOrigen.Size = New System.Drawing.Size(240, 15)
        Me.lbPoblacionOrigen.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "CIF/NIF:"
        '
        'lbdireccionOrigen
        '
        Me.lbdireccionOrigen.Location = New System.Drawing.Point(177, 33)
        Me.lbdireccionOrigen.Name = "lbdireccionOrigen"
        Me.lbdireccionOrigen.Size = New System.Drawing.Size(240, 15)
        Me.lbdireccionOrigen.TabIndex = 6
        '
        'lbNombreOrigen
        '
        Me.lbNombreOrigen.Location = New System.Drawing.Point(177, 18)
        Me.lbNombreOrigen.Name = "lbNombreOrigen"
        Me.lbNombreOrigen.Size = New System.Drawing.Size(240, 15)
        Me.lbNombreOrigen.TabIndex = 7
        '
        'gbSolicitudIban
        '
        Me.gbSolicitudIban.Controls.Add(Me.txtNombreBanco)
        Me.gbSolicitudIban.Controls.Add(Me.Label24)
        Me.gbSolicitudIban.Controls.Add(Me.btnBuscarOrigenIban)
        Me.gbSolicitudIban.Controls.Add(Me.txtCcc6)
        Me.gbSolicitudIban.Controls.Add(Me.txtCcc1)
        Me.gbSolicitudIban.Controls.Add(Me.txtCcc5)
        Me.gbSolicitudIban.Controls.Add(Me.txtCcc2)
        Me.gbSolicitudIban.Controls.Add(Me.txtCcc4)
        Me.gbSolicitudIban.Controls.Add(Me.txtCcc3)
        Me.gbSolicitudIban.Location = New System.Drawing.Point(477, 156)
        Me.gbSolicitudIban.Name = "gbSolicitudIban"
        Me.gbSolicitudIban.Size = New System.Drawing.Size(425, 87)
        Me.gbSolicitudIban.TabIndex = 2
        Me.gbSolicitudIban.TabStop = False
        Me.gbSolicitudIban.Visible = False
        '
        'txtNombreBanco
        '
        Me.txtNombreBanco.Enabled = False
        Me.txtNombreBanco.Location = New System.Drawing.Point(63, 45)
        Me.txtNombreBanco.Name = "txtNombreBanco"
        Me.txtNombreBanco.Size = New System.Drawing.Size(315, 20)
        Me.txtNombreBanco.TabIndex = 60
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(17, 22)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(35, 13)
        Me.Label24.TabIndex = 52
        Me.Label24.Text = "IBAN:"
        '
        'btnBuscarOrigenIban
        '
        Me.btnBuscarOrigenIban.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarOrigenIban.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarOrigenIban.Location = New System.Drawing.Point(270, 17)
        Me.btnBuscarOrigenIban.Name = "btnBuscarOrigenIban"
        Me.btnBuscarOrigenIban.Size = New System.Drawing.Size(22, 22)
        Me.btnBuscarOrigenIban.TabIndex = 31
        Me.btnBuscarOrigenIban.UseVisualStyleBackColor = False
        '
        'txtCcc6
        '
        Me.txtCcc6.Location = New System.Drawing.Point(233, 19)
        Me.txtCcc6.MaxLength = 4
        Me.txtCcc6.Name = "txtCcc6"
        Me.txtCcc6.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc6.TabIndex = 59
        '
        'txtCcc1
        '
        Me.txtCcc1.Location = New System.Drawing.Point(63, 19)
        Me.txtCcc1.MaxLength = 4
        Me.txtCcc1.Name = "txtCcc1"
        Me.txtCcc1.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc1.TabIndex = 53
        Me.txtCcc1.Text = "ES"
        '
        'txtCcc5
        '
        Me.txtCcc5.Location = New System.Drawing.Point(198, 19)
        Me.txtCcc5.MaxLength = 4
        Me.txtCcc5.Name = "txtCcc5"
        Me.txtCcc5.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc5.TabIndex = 57
        '
        'txtCcc2
        '
        Me.txtCcc2.Location = New System.Drawing.Point(96, 19)
        Me.txtCcc2.MaxLength = 4
        Me.txtCcc2.Name = "txtCcc2"
        Me.txtCcc2.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc2.TabIndex = 54
        '
        'txtCcc4
        '
        Me.txtCcc4.Location = New System.Drawing.Point(164, 19)
        Me.txtCcc4.MaxLength = 4
        Me.txtCcc4.Name = "txtCcc4"
        Me.txtCcc4.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc4.TabIndex = 56
        '
        'txtCcc3
        '
        Me.txtCcc3.Location = New System.Drawing.Point(130, 19)
        Me.txtCcc3.MaxLength = 4
        Me.txtCcc3.Name = "txtCcc3"
        Me.txtCcc3.Size = New System.Drawing.Size(32, 20)
        Me.txtCcc3.TabIndex = 55
        '
        'gbFactura
        '
        Me.gbFactura.Controls.Add(Me.txtTipoOperacion)
        Me.gbFactura.Controls.Add(Me.Label14)
        Me.gbFactura.Controls.Add(Me.txtRet)
        Me.gbFactura.Controls.Add(Me.txtIva)
        Me.gbFactura.Controls.Add(Me.lbTipoRetencion)
        Me.gbFactura.Controls.Add(Me.lbtipoIva)
        Me.gbFactura.Controls.Add(Me.Label13)
        Me.gbFactura.Controls.Add(Me.lbIdCuentaContrapartida)
        Me.gbFactura.Controls.Add(Me.lbIdSubcuentaContrapartida)
        Me.gbFactura.Controls.Add(Me.txtSubcuentaContrapartida)
        Me.gbFactura.Controls.Add(Me.btnBuscarContrapartida)
        Me.gbFactura.Controls.Add(Me.Label12)
        Me.gbFactura.Controls.Add(Me.Label10)
        Me.gbFactura.Controls.Add(Me.txtConceptoCuentaContrapartida)
        Me.gbFactura.Controls.Add(Me.Label7)
        Me.gbFactura.Controls.Add(Me.txtRe)
        Me.gbFactura.Controls.Add(Me.Label5)
        Me.gbFactura.Controls.Add(Me.txtModelos)
        Me.gbFactura.Location = New System.Drawing.Point(7, 92)
        Me.gbFactura.Name = "gbFactura"
        Me.gbFactura.Size = New System.Drawing.Size(895, 65)
        Me.gbFactura.TabIndex = 3
        Me.gbFactura.TabStop = False
        Me.gbFactura.Text = "Factura"
        Me.gbFactura.Visible = False
        '
        'txtTipoOperacion
        '
        Me.txtTipoOperacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoOperacion.DropDownWidth = 250
        Me.txtTipoOperacion.FormattingEnabled = True
        Me.txtTipoOperacion.Location = New System.Drawing.Point(367, 33)
        Me.txtTipoOperacion.Name = "txtTipoOperacion"
        Me.txtTipoOperacion.Size = New System.Drawing.Size(125, 21)
        Me.txtTipoOperacion.TabIndex = 2
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(364, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(93, 13)
        Me.Label14.TabIndex = 96
        Me.Label14.Text = "Tipo de operación"
        '
        'txtRet
        '
        Me.txtRet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRet.FormattingEnabled = True
        Me.txtRet.Location = New System.Drawing.Point(634, 32)
        Me.txtRet.Name = "txtRet"
        Me.txtRet.Size = New System.Drawing.Size(73, 21)
        Me.txtRet.TabIndex = 5
        '
        'txtIva
        '
        Me.txtIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIva.FormattingEnabled = True
        Me.txtIva.Location = New System.Drawing.Point(500, 33)
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(60, 21)
        Me.txtIva.TabIndex = 3
        '
        'lbTipoRetencion
        '
        Me.lbTipoRetencion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTipoRetencion.Location = New System.Drawing.Point(647, 3)
        Me.lbTipoRetencion.Name = "lbTipoRetencion"
        Me.lbTipoRetencion.Size = New System.Drawing.Size(182, 13)
        Me.lbTipoRetencion.TabIndex = 93
        Me.lbTipoRetencion.Visible = False
        '
        'lbtipoIva
        '
        Me.lbtipoIva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIva.Location = New System.Drawing.Point(524, 3)
        Me.lbtipoIva.Name = "lbtipoIva"
        Me.lbtipoIva.Size = New System.Drawing.Size(69, 13)
        Me.lbtipoIva.TabIndex = 92
        Me.lbtipoIva.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(712, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 13)
        Me.Label13.TabIndex = 91
        Me.Label13.Text = "Modelos Afectados"
        '
        'lbIdCuentaContrapartida
        '
        Me.lbIdCuentaContrapartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdCuentaContrapartida.Location = New System.Drawing.Point(118, 19)
        Me.lbIdCuentaContrapartida.Name = "lbIdCuentaContrapartida"
        Me.lbIdCuentaContrapartida.Size = New System.Drawing.Size(30, 18)
        Me.lbIdCuentaContrapartida.TabIndex = 90
        Me.lbIdCuentaContrapartida.Visible = False
        '
        'lbIdSubcuentaContrapartida
        '
        Me.lbIdSubcuentaContrapartida.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuentaContrapartida.Location = New System.Drawing.Point(82, 19)
        Me.lbIdSubcuentaContrapartida.Name = "lbIdSubcuentaContrapartida"
        Me.lbIdSubcuentaContrapartida.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuentaContrapartida.TabIndex = 90
        Me.lbIdSubcuentaContrapartida.Visible = False
        '
        'txtSubcuentaContrapartida
        '
        Me.txtSubcuentaContrapartida.Location = New System.Drawing.Point(9, 33)
        Me.txtSubcuentaContrapartida.Name = "txtSubcuentaContrapartida"
        Me.txtSubcuentaContrapartida.Size = New System.Drawing.Size(83, 20)
        Me.txtSubcuentaContrapartida.TabIndex = 0
        '
        'btnBuscarContrapartida
        '
        Me.btnBuscarContrapartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarContrapartida.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarContrapartida.Location = New System.Drawing.Point(341, 32)
        Me.btnBuscarContrapartida.Name = "btnBuscarContrapartida"
        Me.btnBuscarContrapartida.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarContrapartida.TabIndex = 88
        Me.btnBuscarContrapartida.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 13)
        Me.Label12.TabIndex = 77
        Me.Label12.Text = "Contrapartida"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(631, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 71
        Me.Label10.Text = "% Ret."
        '
        'txtConceptoCuentaContrapartida
        '
        Me.txtConceptoCuentaContrapartida.Location = New System.Drawing.Point(95, 33)
        Me.txtConceptoCuentaContrapartida.Name = "txtConceptoCuentaContrapartida"
        Me.txtConceptoCuentaContrapartida.Size = New System.Drawing.Size(247, 20)
        Me.txtConceptoCuentaContrapartida.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(566, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 72
        Me.Label7.Text = "% R.E."
        '
        'txtRe
        '
        Me.txtRe.Location = New System.Drawing.Point(566, 33)
        Me.txtRe.Name = "txtRe"
        Me.txtRe.Size = New System.Drawing.Size(58, 20)
        Me.txtRe.TabIndex = 4
        Me.txtRe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(497, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 76
        Me.Label5.Text = "% IVA"
        '
        'txtModelos
        '
        Me.txtModelos.Enabled = False
        Me.txtModelos.Location = New System.Drawing.Point(713, 34)
        Me.txtModelos.Name = "txtModelos"
        Me.txtModelos.Size = New System.Drawing.Size(110, 20)
        Me.txtModelos.TabIndex = 6
        Me.txtModelos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmEditarSubCuenta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(475, 92)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gbFactura)
        Me.Controls.Add(Me.gbSolicitudIban)
        Me.Controls.Add(Me.gbSolicitudDatos)
        Me.Controls.Add(Me.gb1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarSubCuenta"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar cuenta"
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.gbSolicitudDatos.ResumeLayout(False)
        Me.gbSolicitudDatos.PerformLayout()
        Me.gbSolicitudIban.ResumeLayout(False)
        Me.gbSolicitudIban.PerformLayout()
        Me.gbFactura.ResumeLayout(False)
        Me.gbFactura.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtSubCuenta As TextBox
    Friend WithEvents lbConcepto As Label
    Friend WithEvents txtConceptoSubCuenta As TextBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents lbId As Label
    Friend WithEvents lbDescripcionCuenta As Label
    Friend WithEvents gbSolicitudDatos As GroupBox
    Friend WithEvents btnBuscarOrigenDatos As Button
    Friend WithEvents txtCifOrigen As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lbidOrigen As Label
    Friend WithEvents lbCifOrigen As Label
    Friend WithEvents lbPoblacionOrigen As Label
    Friend WithEvents lbdireccionOrigen As Label
    Friend WithEvents lbNombreOrigen As Label
    Friend WithEvents lbOrigen As Label
    Friend WithEvents lbIdCuenta As Label
    Friend WithEvents gbSolicitudIban As System.Windows.Forms.GroupBox
    Friend WithEvents txtNombreBanco As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtCcc6 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc5 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc4 As System.Windows.Forms.TextBox
    Friend WithEvents txtCcc3 As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarOrigenIban As System.Windows.Forms.Button
    Friend WithEvents gbFactura As System.Windows.Forms.GroupBox
    Friend WithEvents lbIdSubcuentaContrapartida As System.Windows.Forms.Label
    Friend WithEvents txtSubcuentaContrapartida As System.Windows.Forms.TextBox
    Friend WithEvents btnBuscarContrapartida As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtConceptoCuentaContrapartida As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRe As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtModelos As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbTipoRetencion As System.Windows.Forms.Label
    Friend WithEvents lbtipoIva As System.Windows.Forms.Label
    Friend WithEvents txtIva As System.Windows.Forms.ComboBox
    Friend WithEvents txtRet As System.Windows.Forms.ComboBox
    Friend WithEvents txtTipoOperacion As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbIdCuentaContrapartida As System.Windows.Forms.Label
End Class
