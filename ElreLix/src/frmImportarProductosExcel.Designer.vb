<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmImportarProductosExcel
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtFilaBanco = New System.Windows.Forms.TextBox()
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.lbTipoRetencion = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbtipoIva = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtRet = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtIva = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDto = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtColRet = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtPrecio = New System.Windows.Forms.TextBox()
        Me.txtColIva = New System.Windows.Forms.TextBox()
        Me.txtColDto = New System.Windows.Forms.TextBox()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.txtPrecio5 = New System.Windows.Forms.TextBox()
        Me.txtColPrecio5 = New System.Windows.Forms.TextBox()
        Me.txtColMargenTarifa5 = New System.Windows.Forms.TextBox()
        Me.txtColPrecio4 = New System.Windows.Forms.TextBox()
        Me.txtColMargenTarifa4 = New System.Windows.Forms.TextBox()
        Me.txtColPrecio3 = New System.Windows.Forms.TextBox()
        Me.txtColMargenTarifa3 = New System.Windows.Forms.TextBox()
        Me.txtColPrecio2 = New System.Windows.Forms.TextBox()
        Me.txtColMargenTarifa2 = New System.Windows.Forms.TextBox()
        Me.txtColPrecio1 = New System.Windows.Forms.TextBox()
        Me.txtColMargenTarifa1 = New System.Windows.Forms.TextBox()
        Me.txtColMargen = New System.Windows.Forms.TextBox()
        Me.txtColPrecio = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMargenPrecio5 = New System.Windows.Forms.TextBox()
        Me.txtColConcepto = New System.Windows.Forms.TextBox()
        Me.txtPrecio4 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMargenPrecio4 = New System.Windows.Forms.TextBox()
        Me.txtReferencia = New System.Windows.Forms.TextBox()
        Me.txtPrecio3 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMargenPrecio3 = New System.Windows.Forms.TextBox()
        Me.txtColReferencia = New System.Windows.Forms.TextBox()
        Me.txtPrecio1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPrecio2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMargenPrecio1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMargenPrecio2 = New System.Windows.Forms.TextBox()
        Me.txtMargenPrecio = New System.Windows.Forms.TextBox()
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.txtFila = New System.Windows.Forms.TextBox()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtRuta = New System.Windows.Forms.TextBox()
        Me.ofdBuscarRuta = New System.Windows.Forms.OpenFileDialog()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtPrecio6 = New System.Windows.Forms.TextBox()
        Me.txtMargenPrecio6 = New System.Windows.Forms.TextBox()
        Me.bgwImportar = New System.ComponentModel.BackgroundWorker()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnBuscarRuta = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.gb2.SuspendLayout()
        Me.gb3.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtFilaBanco)
        Me.GroupBox1.Location = New System.Drawing.Point(-45, 195)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(37, 60)
        Me.GroupBox1.TabIndex = 70
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Fila"
        '
        'txtFilaBanco
        '
        Me.txtFilaBanco.Location = New System.Drawing.Point(5, 32)
        Me.txtFilaBanco.Name = "txtFilaBanco"
        Me.txtFilaBanco.Size = New System.Drawing.Size(28, 20)
        Me.txtFilaBanco.TabIndex = 59
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.lbTipoRetencion)
        Me.gb2.Controls.Add(Me.Label15)
        Me.gb2.Controls.Add(Me.lbtipoIva)
        Me.gb2.Controls.Add(Me.Label14)
        Me.gb2.Controls.Add(Me.txtRet)
        Me.gb2.Controls.Add(Me.Label13)
        Me.gb2.Controls.Add(Me.txtIva)
        Me.gb2.Controls.Add(Me.Label12)
        Me.gb2.Controls.Add(Me.txtDto)
        Me.gb2.Controls.Add(Me.Label8)
        Me.gb2.Controls.Add(Me.txtColRet)
        Me.gb2.Controls.Add(Me.Label16)
        Me.gb2.Controls.Add(Me.txtPrecio)
        Me.gb2.Controls.Add(Me.txtColIva)
        Me.gb2.Controls.Add(Me.txtColDto)
        Me.gb2.Controls.Add(Me.txtConcepto)
        Me.gb2.Controls.Add(Me.txtPrecio5)
        Me.gb2.Controls.Add(Me.txtColPrecio5)
        Me.gb2.Controls.Add(Me.txtColMargenTarifa5)
        Me.gb2.Controls.Add(Me.txtColPrecio4)
        Me.gb2.Controls.Add(Me.txtColMargenTarifa4)
        Me.gb2.Controls.Add(Me.txtColPrecio3)
        Me.gb2.Controls.Add(Me.txtColMargenTarifa3)
        Me.gb2.Controls.Add(Me.txtColPrecio2)
        Me.gb2.Controls.Add(Me.txtColMargenTarifa2)
        Me.gb2.Controls.Add(Me.txtColPrecio1)
        Me.gb2.Controls.Add(Me.txtColMargenTarifa1)
        Me.gb2.Controls.Add(Me.txtColMargen)
        Me.gb2.Controls.Add(Me.txtColPrecio)
        Me.gb2.Controls.Add(Me.Label4)
        Me.gb2.Controls.Add(Me.txtMargenPrecio5)
        Me.gb2.Controls.Add(Me.txtColConcepto)
        Me.gb2.Controls.Add(Me.txtPrecio4)
        Me.gb2.Controls.Add(Me.Label3)
        Me.gb2.Controls.Add(Me.txtMargenPrecio4)
        Me.gb2.Controls.Add(Me.txtReferencia)
        Me.gb2.Controls.Add(Me.txtPrecio3)
        Me.gb2.Controls.Add(Me.Label1)
        Me.gb2.Controls.Add(Me.txtMargenPrecio3)
        Me.gb2.Controls.Add(Me.txtColReferencia)
        Me.gb2.Controls.Add(Me.txtPrecio1)
        Me.gb2.Controls.Add(Me.Label2)
        Me.gb2.Controls.Add(Me.txtPrecio2)
        Me.gb2.Controls.Add(Me.Label5)
        Me.gb2.Controls.Add(Me.txtMargenPrecio1)
        Me.gb2.Controls.Add(Me.Label7)
        Me.gb2.Controls.Add(Me.txtMargenPrecio2)
        Me.gb2.Controls.Add(Me.txtMargenPrecio)
        Me.gb2.Location = New System.Drawing.Point(49, 47)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(931, 188)
        Me.gb2.TabIndex = 1
        Me.gb2.TabStop = False
        Me.gb2.Text = "Columnas"
        '
        'lbTipoRetencion
        '
        Me.lbTipoRetencion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTipoRetencion.Location = New System.Drawing.Point(833, 3)
        Me.lbTipoRetencion.Name = "lbTipoRetencion"
        Me.lbTipoRetencion.Size = New System.Drawing.Size(60, 13)
        Me.lbTipoRetencion.TabIndex = 62
        Me.lbTipoRetencion.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(434, 164)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 13)
        Me.Label15.TabIndex = 99
        Me.Label15.Text = "Tarifa 5:"
        '
        'lbtipoIva
        '
        Me.lbtipoIva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIva.Location = New System.Drawing.Point(752, 3)
        Me.lbtipoIva.Name = "lbtipoIva"
        Me.lbtipoIva.Size = New System.Drawing.Size(69, 13)
        Me.lbtipoIva.TabIndex = 61
        Me.lbtipoIva.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(434, 138)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 100
        Me.Label14.Text = "Tarifa 4:"
        '
        'txtRet
        '
        Me.txtRet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRet.FormattingEnabled = True
        Me.txtRet.Location = New System.Drawing.Point(849, 31)
        Me.txtRet.Name = "txtRet"
        Me.txtRet.Size = New System.Drawing.Size(64, 21)
        Me.txtRet.TabIndex = 60
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(434, 112)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 13)
        Me.Label13.TabIndex = 101
        Me.Label13.Text = "Tarifa 3:"
        '
        'txtIva
        '
        Me.txtIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIva.FormattingEnabled = True
        Me.txtIva.Location = New System.Drawing.Point(761, 31)
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(64, 21)
        Me.txtIva.TabIndex = 60
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(434, 86)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 13)
        Me.Label12.TabIndex = 102
        Me.Label12.Text = "Tarifa 2:"
        '
        'txtDto
        '
        Me.txtDto.Enabled = False
        Me.txtDto.Location = New System.Drawing.Point(687, 32)
        Me.txtDto.Name = "txtDto"
        Me.txtDto.Size = New System.Drawing.Size(50, 20)
        Me.txtDto.TabIndex = 59
        Me.txtDto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(434, 60)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 103
        Me.Label8.Text = "Tarifa 1:"
        '
        'txtColRet
        '
        Me.txtColRet.Location = New System.Drawing.Point(831, 32)
        Me.txtColRet.Name = "txtColRet"
        Me.txtColRet.Size = New System.Drawing.Size(18, 20)
        Me.txtColRet.TabIndex = 5
        Me.txtColRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(500, 15)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(54, 13)
        Me.Label16.TabIndex = 104
        Me.Label16.Text = "Margen %"
        '
        'txtPrecio
        '
        Me.txtPrecio.Enabled = False
        Me.txtPrecio.Location = New System.Drawing.Point(583, 31)
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(80, 20)
        Me.txtPrecio.TabIndex = 59
        Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColIva
        '
        Me.txtColIva.Location = New System.Drawing.Point(743, 32)
        Me.txtColIva.Name = "txtColIva"
        Me.txtColIva.Size = New System.Drawing.Size(18, 20)
        Me.txtColIva.TabIndex = 4
        Me.txtColIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColDto
        '
        Me.txtColDto.Location = New System.Drawing.Point(669, 32)
        Me.txtColDto.Name = "txtColDto"
        Me.txtColDto.Size = New System.Drawing.Size(18, 20)
        Me.txtColDto.TabIndex = 3
        Me.txtColDto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtConcepto
        '
        Me.txtConcepto.Enabled = False
        Me.txtConcepto.Location = New System.Drawing.Point(188, 32)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(292, 20)
        Me.txtConcepto.TabIndex = 59
        '
        'txtPrecio5
        '
        Me.txtPrecio5.Enabled = False
        Me.txtPrecio5.Location = New System.Drawing.Point(583, 161)
        Me.txtPrecio5.Name = "txtPrecio5"
        Me.txtPrecio5.Size = New System.Drawing.Size(80, 20)
        Me.txtPrecio5.TabIndex = 118
        Me.txtPrecio5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColPrecio5
        '
        Me.txtColPrecio5.Location = New System.Drawing.Point(565, 161)
        Me.txtColPrecio5.Name = "txtColPrecio5"
        Me.txtColPrecio5.Size = New System.Drawing.Size(18, 20)
        Me.txtColPrecio5.TabIndex = 2
        Me.txtColPrecio5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColMargenTarifa5
        '
        Me.txtColMargenTarifa5.Location = New System.Drawing.Point(485, 161)
        Me.txtColMargenTarifa5.Name = "txtColMargenTarifa5"
        Me.txtColMargenTarifa5.Size = New System.Drawing.Size(18, 20)
        Me.txtColMargenTarifa5.TabIndex = 2
        Me.txtColMargenTarifa5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColPrecio4
        '
        Me.txtColPrecio4.Location = New System.Drawing.Point(565, 135)
        Me.txtColPrecio4.Name = "txtColPrecio4"
        Me.txtColPrecio4.Size = New System.Drawing.Size(18, 20)
        Me.txtColPrecio4.TabIndex = 2
        Me.txtColPrecio4.Text = "K"
        Me.txtColPrecio4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColMargenTarifa4
        '
        Me.txtColMargenTarifa4.Location = New System.Drawing.Point(485, 135)
        Me.txtColMargenTarifa4.Name = "txtColMargenTarifa4"
        Me.txtColMargenTarifa4.Size = New System.Drawing.Size(18, 20)
        Me.txtColMargenTarifa4.TabIndex = 2
        Me.txtColMargenTarifa4.Text = "AJ"
        Me.txtColMargenTarifa4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColPrecio3
        '
        Me.txtColPrecio3.Location = New System.Drawing.Point(565, 109)
        Me.txtColPrecio3.Name = "txtColPrecio3"
        Me.txtColPrecio3.Size = New System.Drawing.Size(18, 20)
        Me.txtColPrecio3.TabIndex = 2
        Me.txtColPrecio3.Text = "J"
        Me.txtColPrecio3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColMargenTarifa3
        '
        Me.txtColMargenTarifa3.Location = New System.Drawing.Point(485, 109)
        Me.txtColMargenTarifa3.Name = "txtColMargenTarifa3"
        Me.txtColMargenTarifa3.Size = New System.Drawing.Size(18, 20)
        Me.txtColMargenTarifa3.TabIndex = 2
        Me.txtColMargenTarifa3.Text = "AG"
        Me.txtColMargenTarifa3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColPrecio2
        '
        Me.txtColPrecio2.Location = New System.Drawing.Point(565, 83)
        Me.txtColPrecio2.Name = "txtColPrecio2"
        Me.txtColPrecio2.Size = New System.Drawing.Size(18, 20)
        Me.txtColPrecio2.TabIndex = 2
        Me.txtColPrecio2.Text = "I"
        Me.txtColPrecio2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColMargenTarifa2
        '
        Me.txtColMargenTarifa2.Location = New System.Drawing.Point(485, 83)
        Me.txtColMargenTarifa2.Name = "txtColMargenTarifa2"
        Me.txtColMargenTarifa2.Size = New System.Drawing.Size(18, 20)
        Me.txtColMargenTarifa2.TabIndex = 2
        Me.txtColMargenTarifa2.Text = "AF"
        Me.txtColMargenTarifa2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColPrecio1
        '
        Me.txtColPrecio1.Location = New System.Drawing.Point(565, 57)
        Me.txtColPrecio1.Name = "txtColPrecio1"
        Me.txtColPrecio1.Size = New System.Drawing.Size(18, 20)
        Me.txtColPrecio1.TabIndex = 2
        Me.txtColPrecio1.Text = "H"
        Me.txtColPrecio1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColMargenTarifa1
        '
        Me.txtColMargenTarifa1.Location = New System.Drawing.Point(485, 57)
        Me.txtColMargenTarifa1.Name = "txtColMargenTarifa1"
        Me.txtColMargenTarifa1.Size = New System.Drawing.Size(18, 20)
        Me.txtColMargenTarifa1.TabIndex = 2
        Me.txtColMargenTarifa1.Text = "AE"
        Me.txtColMargenTarifa1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColMargen
        '
        Me.txtColMargen.Location = New System.Drawing.Point(485, 31)
        Me.txtColMargen.Name = "txtColMargen"
        Me.txtColMargen.Size = New System.Drawing.Size(18, 20)
        Me.txtColMargen.TabIndex = 2
        Me.txtColMargen.Text = "AD"
        Me.txtColMargen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColPrecio
        '
        Me.txtColPrecio.Location = New System.Drawing.Point(565, 31)
        Me.txtColPrecio.Name = "txtColPrecio"
        Me.txtColPrecio.Size = New System.Drawing.Size(18, 20)
        Me.txtColPrecio.TabIndex = 2
        Me.txtColPrecio.Text = "G"
        Me.txtColPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(830, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Retención:"
        '
        'txtMargenPrecio5
        '
        Me.txtMargenPrecio5.Enabled = False
        Me.txtMargenPrecio5.Location = New System.Drawing.Point(503, 161)
        Me.txtMargenPrecio5.Name = "txtMargenPrecio5"
        Me.txtMargenPrecio5.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio5.TabIndex = 116
        Me.txtMargenPrecio5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColConcepto
        '
        Me.txtColConcepto.Location = New System.Drawing.Point(170, 32)
        Me.txtColConcepto.Name = "txtColConcepto"
        Me.txtColConcepto.Size = New System.Drawing.Size(18, 20)
        Me.txtColConcepto.TabIndex = 1
        Me.txtColConcepto.Text = "B"
        Me.txtColConcepto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPrecio4
        '
        Me.txtPrecio4.Enabled = False
        Me.txtPrecio4.Location = New System.Drawing.Point(583, 135)
        Me.txtPrecio4.Name = "txtPrecio4"
        Me.txtPrecio4.Size = New System.Drawing.Size(80, 20)
        Me.txtPrecio4.TabIndex = 115
        Me.txtPrecio4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(740, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "IVA:"
        '
        'txtMargenPrecio4
        '
        Me.txtMargenPrecio4.Enabled = False
        Me.txtMargenPrecio4.Location = New System.Drawing.Point(503, 135)
        Me.txtMargenPrecio4.Name = "txtMargenPrecio4"
        Me.txtMargenPrecio4.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio4.TabIndex = 114
        Me.txtMargenPrecio4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReferencia
        '
        Me.txtReferencia.Enabled = False
        Me.txtReferencia.Location = New System.Drawing.Point(48, 32)
        Me.txtReferencia.Multiline = True
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Size = New System.Drawing.Size(116, 145)
        Me.txtReferencia.TabIndex = 59
        '
        'txtPrecio3
        '
        Me.txtPrecio3.Enabled = False
        Me.txtPrecio3.Location = New System.Drawing.Point(583, 109)
        Me.txtPrecio3.Name = "txtPrecio3"
        Me.txtPrecio3.Size = New System.Drawing.Size(80, 20)
        Me.txtPrecio3.TabIndex = 120
        Me.txtPrecio3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(670, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Dto:"
        '
        'txtMargenPrecio3
        '
        Me.txtMargenPrecio3.Enabled = False
        Me.txtMargenPrecio3.Location = New System.Drawing.Point(503, 109)
        Me.txtMargenPrecio3.Name = "txtMargenPrecio3"
        Me.txtMargenPrecio3.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio3.TabIndex = 112
        Me.txtMargenPrecio3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColReferencia
        '
        Me.txtColReferencia.Location = New System.Drawing.Point(9, 32)
        Me.txtColReferencia.Name = "txtColReferencia"
        Me.txtColReferencia.Size = New System.Drawing.Size(39, 20)
        Me.txtColReferencia.TabIndex = 0
        Me.txtColReferencia.Text = "A;AL;AM;AN;AO;AP"
        Me.txtColReferencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPrecio1
        '
        Me.txtPrecio1.Enabled = False
        Me.txtPrecio1.Location = New System.Drawing.Point(583, 57)
        Me.txtPrecio1.Name = "txtPrecio1"
        Me.txtPrecio1.Size = New System.Drawing.Size(80, 20)
        Me.txtPrecio1.TabIndex = 111
        Me.txtPrecio1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(562, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Precio"
        '
        'txtPrecio2
        '
        Me.txtPrecio2.Enabled = False
        Me.txtPrecio2.Location = New System.Drawing.Point(583, 83)
        Me.txtPrecio2.Name = "txtPrecio2"
        Me.txtPrecio2.Size = New System.Drawing.Size(80, 20)
        Me.txtPrecio2.TabIndex = 110
        Me.txtPrecio2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(170, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Concepto:"
        '
        'txtMargenPrecio1
        '
        Me.txtMargenPrecio1.Enabled = False
        Me.txtMargenPrecio1.Location = New System.Drawing.Point(503, 57)
        Me.txtMargenPrecio1.Name = "txtMargenPrecio1"
        Me.txtMargenPrecio1.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio1.TabIndex = 109
        Me.txtMargenPrecio1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Referencia:"
        '
        'txtMargenPrecio2
        '
        Me.txtMargenPrecio2.Enabled = False
        Me.txtMargenPrecio2.Location = New System.Drawing.Point(503, 83)
        Me.txtMargenPrecio2.Name = "txtMargenPrecio2"
        Me.txtMargenPrecio2.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio2.TabIndex = 108
        Me.txtMargenPrecio2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMargenPrecio
        '
        Me.txtMargenPrecio.Enabled = False
        Me.txtMargenPrecio.Location = New System.Drawing.Point(503, 31)
        Me.txtMargenPrecio.Name = "txtMargenPrecio"
        Me.txtMargenPrecio.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio.TabIndex = 107
        Me.txtMargenPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.txtFila)
        Me.gb3.Location = New System.Drawing.Point(6, 47)
        Me.gb3.Name = "gb3"
        Me.gb3.Size = New System.Drawing.Size(37, 60)
        Me.gb3.TabIndex = 1
        Me.gb3.TabStop = False
        Me.gb3.Text = "Fila"
        '
        'txtFila
        '
        Me.txtFila.Location = New System.Drawing.Point(5, 32)
        Me.txtFila.Name = "txtFila"
        Me.txtFila.Size = New System.Drawing.Size(28, 20)
        Me.txtFila.TabIndex = 0
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.btnBuscarRuta)
        Me.gb1.Controls.Add(Me.Label6)
        Me.gb1.Controls.Add(Me.txtRuta)
        Me.gb1.Location = New System.Drawing.Point(6, 1)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(900, 45)
        Me.gb1.TabIndex = 0
        Me.gb1.TabStop = False
        Me.gb1.Text = "Archivo Excel"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Ruta:"
        '
        'txtRuta
        '
        Me.txtRuta.Enabled = False
        Me.txtRuta.Location = New System.Drawing.Point(43, 17)
        Me.txtRuta.Name = "txtRuta"
        Me.txtRuta.Size = New System.Drawing.Size(828, 20)
        Me.txtRuta.TabIndex = 0
        '
        'ofdBuscarRuta
        '
        Me.ofdBuscarRuta.FileName = "OpenFileDialog1"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(289, 519)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 98
        Me.Label17.Text = "Tarifa 6:"
        '
        'txtPrecio6
        '
        Me.txtPrecio6.Location = New System.Drawing.Point(403, 516)
        Me.txtPrecio6.Name = "txtPrecio6"
        Me.txtPrecio6.Size = New System.Drawing.Size(77, 20)
        Me.txtPrecio6.TabIndex = 119
        Me.txtPrecio6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMargenPrecio6
        '
        Me.txtMargenPrecio6.Location = New System.Drawing.Point(341, 516)
        Me.txtMargenPrecio6.Name = "txtMargenPrecio6"
        Me.txtMargenPrecio6.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio6.TabIndex = 113
        Me.txtMargenPrecio6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'bgwImportar
        '
        Me.bgwImportar.WorkerReportsProgress = True
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(956, 207)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(28, 28)
        Me.btnAceptar.TabIndex = 97
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'btnBuscarRuta
        '
        Me.btnBuscarRuta.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarRuta.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarRuta.Location = New System.Drawing.Point(871, 17)
        Me.btnBuscarRuta.Name = "btnBuscarRuta"
        Me.btnBuscarRuta.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarRuta.TabIndex = 0
        Me.btnBuscarRuta.UseVisualStyleBackColor = False
        '
        'frmImportarProductosExcel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(992, 240)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtPrecio6)
        Me.Controls.Add(Me.txtMargenPrecio6)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.gb3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gb2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmImportarProductosExcel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Importar productos Excel"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.gb3.ResumeLayout(False)
        Me.gb3.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilaBanco As System.Windows.Forms.TextBox
    Friend WithEvents gb2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDto As System.Windows.Forms.TextBox
    Friend WithEvents txtPrecio As System.Windows.Forms.TextBox
    Friend WithEvents txtColIva As System.Windows.Forms.TextBox
    Friend WithEvents txtColDto As System.Windows.Forms.TextBox
    Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
    Friend WithEvents txtColPrecio As System.Windows.Forms.TextBox
    Friend WithEvents txtColConcepto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtReferencia As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtColReferencia As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents gb3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFila As System.Windows.Forms.TextBox
    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscarRuta As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtRuta As System.Windows.Forms.TextBox
    Friend WithEvents txtRet As System.Windows.Forms.ComboBox
    Friend WithEvents txtIva As System.Windows.Forms.ComboBox
    Friend WithEvents txtColRet As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents ofdBuscarRuta As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lbTipoRetencion As System.Windows.Forms.Label
    Friend WithEvents lbtipoIva As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtPrecio5 As System.Windows.Forms.TextBox
    Friend WithEvents txtColPrecio5 As System.Windows.Forms.TextBox
    Friend WithEvents txtColMargenTarifa5 As System.Windows.Forms.TextBox
    Friend WithEvents txtColPrecio4 As System.Windows.Forms.TextBox
    Friend WithEvents txtColMargenTarifa4 As System.Windows.Forms.TextBox
    Friend WithEvents txtColPrecio3 As System.Windows.Forms.TextBox
    Friend WithEvents txtColMargenTarifa3 As System.Windows.Forms.TextBox
    Friend WithEvents txtColPrecio2 As System.Windows.Forms.TextBox
    Friend WithEvents txtColMargenTarifa2 As System.Windows.Forms.TextBox
    Friend WithEvents txtColPrecio1 As System.Windows.Forms.TextBox
    Friend WithEvents txtColMargenTarifa1 As System.Windows.Forms.TextBox
    Friend WithEvents txtColMargen As System.Windows.Forms.TextBox
    Friend WithEvents txtMargenPrecio5 As System.Windows.Forms.TextBox
    Friend WithEvents txtPrecio4 As System.Windows.Forms.TextBox
    Friend WithEvents txtMargenPrecio4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPrecio3 As System.Windows.Forms.TextBox
    Friend WithEvents txtMargenPrecio3 As System.Windows.Forms.TextBox
    Friend WithEvents txtPrecio1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPrecio2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMargenPrecio1 As System.Windows.Forms.TextBox
    Friend WithEvents txtMargenPrecio2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMargenPrecio As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtPrecio6 As System.Windows.Forms.TextBox
    Friend WithEvents txtMargenPrecio6 As System.Windows.Forms.TextBox
    Friend WithEvents bgwImportar As System.ComponentModel.BackgroundWorker
End Class
