<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarMaterial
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
        Me.gbMaterial = New System.Windows.Forms.GroupBox()
        Me.pnGrupo = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtGrupo = New System.Windows.Forms.TextBox()
        Me.lbId = New System.Windows.Forms.Label()
        Me.pnMaterial = New System.Windows.Forms.Panel()
        Me.txtReferencia = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtAviso = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTotalPartida = New System.Windows.Forms.TextBox()
        Me.txtSubTotalPartida = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCalculo = New System.Windows.Forms.ComboBox()
        Me.txtPrecio6 = New System.Windows.Forms.TextBox()
        Me.txtPrecio5 = New System.Windows.Forms.TextBox()
        Me.txtMargenPrecio6 = New System.Windows.Forms.TextBox()
        Me.txtMargenPrecio5 = New System.Windows.Forms.TextBox()
        Me.txtPrecio4 = New System.Windows.Forms.TextBox()
        Me.txtMargenPrecio4 = New System.Windows.Forms.TextBox()
        Me.txtPrecio3 = New System.Windows.Forms.TextBox()
        Me.txtMargenPrecio3 = New System.Windows.Forms.TextBox()
        Me.txtPrecio1 = New System.Windows.Forms.TextBox()
        Me.txtPrecio2 = New System.Windows.Forms.TextBox()
        Me.txtMargenPrecio1 = New System.Windows.Forms.TextBox()
        Me.txtMargenPrecio2 = New System.Windows.Forms.TextBox()
        Me.txtMargenPrecio = New System.Windows.Forms.TextBox()
        Me.txtPrecio = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDto = New System.Windows.Forms.TextBox()
        Me.lbTipoRetencion = New System.Windows.Forms.Label()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtIva = New System.Windows.Forms.ComboBox()
        Me.lbtipoIva = New System.Windows.Forms.Label()
        Me.txtRet = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.gbMaterial.SuspendLayout()
        Me.pnGrupo.SuspendLayout()
        Me.pnMaterial.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.txtAviso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbMaterial
        '
        Me.gbMaterial.Controls.Add(Me.pnGrupo)
        Me.gbMaterial.Controls.Add(Me.lbId)
        Me.gbMaterial.Controls.Add(Me.pnMaterial)
        Me.gbMaterial.Location = New System.Drawing.Point(7, 2)
        Me.gbMaterial.Name = "gbMaterial"
        Me.gbMaterial.Size = New System.Drawing.Size(676, 144)
        Me.gbMaterial.TabIndex = 0
        Me.gbMaterial.TabStop = False
        '
        'pnGrupo
        '
        Me.pnGrupo.Controls.Add(Me.Panel1)
        Me.pnGrupo.Controls.Add(Me.Label6)
        Me.pnGrupo.Controls.Add(Me.txtGrupo)
        Me.pnGrupo.Location = New System.Drawing.Point(6, 15)
        Me.pnGrupo.Name = "pnGrupo"
        Me.pnGrupo.Size = New System.Drawing.Size(668, 37)
        Me.pnGrupo.TabIndex = 0
        Me.pnGrupo.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(7, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(651, 2)
        Me.Panel1.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Grupo:"
        '
        'txtGrupo
        '
        Me.txtGrupo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtGrupo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtGrupo.Location = New System.Drawing.Point(48, 9)
        Me.txtGrupo.Name = "txtGrupo"
        Me.txtGrupo.Size = New System.Drawing.Size(610, 20)
        Me.txtGrupo.TabIndex = 0
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(497, 0)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(31, 13)
        Me.lbId.TabIndex = 1
        Me.lbId.Visible = False
        '
        'pnMaterial
        '
        Me.pnMaterial.Controls.Add(Me.txtReferencia)
        Me.pnMaterial.Controls.Add(Me.Panel2)
        Me.pnMaterial.Controls.Add(Me.Label18)
        Me.pnMaterial.Controls.Add(Me.Label9)
        Me.pnMaterial.Controls.Add(Me.lbDestino)
        Me.pnMaterial.Controls.Add(Me.Label1)
        Me.pnMaterial.Controls.Add(Me.txtTotalPartida)
        Me.pnMaterial.Controls.Add(Me.txtSubTotalPartida)
        Me.pnMaterial.Controls.Add(Me.Label17)
        Me.pnMaterial.Controls.Add(Me.Label15)
        Me.pnMaterial.Controls.Add(Me.Label14)
        Me.pnMaterial.Controls.Add(Me.Label13)
        Me.pnMaterial.Controls.Add(Me.Label12)
        Me.pnMaterial.Controls.Add(Me.Label8)
        Me.pnMaterial.Controls.Add(Me.Label16)
        Me.pnMaterial.Controls.Add(Me.Label5)
        Me.pnMaterial.Controls.Add(Me.Label4)
        Me.pnMaterial.Controls.Add(Me.Label2)
        Me.pnMaterial.Controls.Add(Me.txtCalculo)
        Me.pnMaterial.Controls.Add(Me.txtPrecio6)
        Me.pnMaterial.Controls.Add(Me.txtPrecio5)
        Me.pnMaterial.Controls.Add(Me.txtMargenPrecio6)
        Me.pnMaterial.Controls.Add(Me.txtMargenPrecio5)
        Me.pnMaterial.Controls.Add(Me.txtPrecio4)
        Me.pnMaterial.Controls.Add(Me.txtMargenPrecio4)
        Me.pnMaterial.Controls.Add(Me.txtPrecio3)
        Me.pnMaterial.Controls.Add(Me.txtMargenPrecio3)
        Me.pnMaterial.Controls.Add(Me.txtPrecio1)
        Me.pnMaterial.Controls.Add(Me.txtPrecio2)
        Me.pnMaterial.Controls.Add(Me.txtMargenPrecio1)
        Me.pnMaterial.Controls.Add(Me.txtMargenPrecio2)
        Me.pnMaterial.Controls.Add(Me.txtMargenPrecio)
        Me.pnMaterial.Controls.Add(Me.txtPrecio)
        Me.pnMaterial.Controls.Add(Me.Label3)
        Me.pnMaterial.Controls.Add(Me.txtDto)
        Me.pnMaterial.Controls.Add(Me.lbTipoRetencion)
        Me.pnMaterial.Controls.Add(Me.txtConcepto)
        Me.pnMaterial.Controls.Add(Me.Label11)
        Me.pnMaterial.Controls.Add(Me.txtIva)
        Me.pnMaterial.Controls.Add(Me.lbtipoIva)
        Me.pnMaterial.Controls.Add(Me.txtRet)
        Me.pnMaterial.Controls.Add(Me.Label10)
        Me.pnMaterial.Location = New System.Drawing.Point(6, 12)
        Me.pnMaterial.Name = "pnMaterial"
        Me.pnMaterial.Size = New System.Drawing.Size(668, 128)
        Me.pnMaterial.TabIndex = 1
        '
        'txtReferencia
        '
        Me.txtReferencia.FormattingEnabled = True
        Me.txtReferencia.Location = New System.Drawing.Point(6, 22)
        Me.txtReferencia.Name = "txtReferencia"
        Me.txtReferencia.Size = New System.Drawing.Size(139, 21)
        Me.txtReferencia.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtAviso)
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Location = New System.Drawing.Point(406, 93)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(252, 29)
        Me.Panel2.TabIndex = 64
        '
        'txtAviso
        '
        Me.txtAviso.Location = New System.Drawing.Point(191, 5)
        Me.txtAviso.Name = "txtAviso"
        Me.txtAviso.Size = New System.Drawing.Size(56, 20)
        Me.txtAviso.TabIndex = 62
        Me.txtAviso.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(180, 13)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Avisarme cuando queden menos de "
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(578, 50)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(34, 13)
        Me.Label18.TabIndex = 63
        Me.Label18.Text = "Total:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(356, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 63
        Me.Label9.Text = "Subtotal:"
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(0, 96)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(98, 13)
        Me.lbDestino.TabIndex = 1
        Me.lbDestino.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Referencia"
        '
        'txtTotalPartida
        '
        Me.txtTotalPartida.Location = New System.Drawing.Point(581, 67)
        Me.txtTotalPartida.Name = "txtTotalPartida"
        Me.txtTotalPartida.ReadOnly = True
        Me.txtTotalPartida.Size = New System.Drawing.Size(77, 20)
        Me.txtTotalPartida.TabIndex = 6
        Me.txtTotalPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSubTotalPartida
        '
        Me.txtSubTotalPartida.Location = New System.Drawing.Point(359, 67)
        Me.txtSubTotalPartida.Name = "txtSubTotalPartida"
        Me.txtSubTotalPartida.ReadOnly = True
        Me.txtSubTotalPartida.Size = New System.Drawing.Size(77, 20)
        Me.txtSubTotalPartida.TabIndex = 6
        Me.txtSubTotalPartida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(99, 226)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 24
        Me.Label17.Text = "Tarifa 6:"
        Me.Label17.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(99, 200)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(46, 13)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "Tarifa 5:"
        Me.Label15.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(99, 174)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Tarifa 4:"
        Me.Label14.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(99, 148)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 13)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "Tarifa 3:"
        Me.Label13.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(99, 122)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Tarifa 2:"
        Me.Label12.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(99, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Tarifa 1:"
        Me.Label8.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(148, 50)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(54, 13)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Margen %"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(210, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Precio"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(296, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Dto"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(148, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Concepto"
        '
        'txtCalculo
        '
        Me.txtCalculo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtCalculo.FormattingEnabled = True
        Me.txtCalculo.Items.AddRange(New Object() {"M²", "ML", "Uds."})
        Me.txtCalculo.Location = New System.Drawing.Point(69, 67)
        Me.txtCalculo.Name = "txtCalculo"
        Me.txtCalculo.Size = New System.Drawing.Size(76, 21)
        Me.txtCalculo.TabIndex = 2
        '
        'txtPrecio6
        '
        Me.txtPrecio6.Location = New System.Drawing.Point(213, 223)
        Me.txtPrecio6.Name = "txtPrecio6"
        Me.txtPrecio6.Size = New System.Drawing.Size(77, 20)
        Me.txtPrecio6.TabIndex = 26
        Me.txtPrecio6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrecio6.Visible = False
        '
        'txtPrecio5
        '
        Me.txtPrecio5.Location = New System.Drawing.Point(213, 197)
        Me.txtPrecio5.Name = "txtPrecio5"
        Me.txtPrecio5.Size = New System.Drawing.Size(77, 20)
        Me.txtPrecio5.TabIndex = 23
        Me.txtPrecio5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrecio5.Visible = False
        '
        'txtMargenPrecio6
        '
        Me.txtMargenPrecio6.Location = New System.Drawing.Point(151, 223)
        Me.txtMargenPrecio6.Name = "txtMargenPrecio6"
        Me.txtMargenPrecio6.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio6.TabIndex = 25
        Me.txtMargenPrecio6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMargenPrecio6.Visible = False
        '
        'txtMargenPrecio5
        '
        Me.txtMargenPrecio5.Location = New System.Drawing.Point(151, 197)
        Me.txtMargenPrecio5.Name = "txtMargenPrecio5"
        Me.txtMargenPrecio5.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio5.TabIndex = 22
        Me.txtMargenPrecio5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMargenPrecio5.Visible = False
        '
        'txtPrecio4
        '
        Me.txtPrecio4.Location = New System.Drawing.Point(213, 171)
        Me.txtPrecio4.Name = "txtPrecio4"
        Me.txtPrecio4.Size = New System.Drawing.Size(77, 20)
        Me.txtPrecio4.TabIndex = 20
        Me.txtPrecio4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrecio4.Visible = False
        '
        'txtMargenPrecio4
        '
        Me.txtMargenPrecio4.Location = New System.Drawing.Point(151, 171)
        Me.txtMargenPrecio4.Name = "txtMargenPrecio4"
        Me.txtMargenPrecio4.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio4.TabIndex = 19
        Me.txtMargenPrecio4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMargenPrecio4.Visible = False
        '
        'txtPrecio3
        '
        Me.txtPrecio3.Location = New System.Drawing.Point(213, 145)
        Me.txtPrecio3.Name = "txtPrecio3"
        Me.txtPrecio3.Size = New System.Drawing.Size(77, 20)
        Me.txtPrecio3.TabIndex = 17
        Me.txtPrecio3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrecio3.Visible = False
        '
        'txtMargenPrecio3
        '
        Me.txtMargenPrecio3.Location = New System.Drawing.Point(151, 145)
        Me.txtMargenPrecio3.Name = "txtMargenPrecio3"
        Me.txtMargenPrecio3.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio3.TabIndex = 16
        Me.txtMargenPrecio3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMargenPrecio3.Visible = False
        '
        'txtPrecio1
        '
        Me.txtPrecio1.Location = New System.Drawing.Point(213, 93)
        Me.txtPrecio1.Name = "txtPrecio1"
        Me.txtPrecio1.Size = New System.Drawing.Size(77, 20)
        Me.txtPrecio1.TabIndex = 11
        Me.txtPrecio1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrecio1.Visible = False
        '
        'txtPrecio2
        '
        Me.txtPrecio2.Location = New System.Drawing.Point(213, 119)
        Me.txtPrecio2.Name = "txtPrecio2"
        Me.txtPrecio2.Size = New System.Drawing.Size(77, 20)
        Me.txtPrecio2.TabIndex = 14
        Me.txtPrecio2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPrecio2.Visible = False
        '
        'txtMargenPrecio1
        '
        Me.txtMargenPrecio1.Location = New System.Drawing.Point(151, 93)
        Me.txtMargenPrecio1.Name = "txtMargenPrecio1"
        Me.txtMargenPrecio1.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio1.TabIndex = 10
        Me.txtMargenPrecio1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMargenPrecio1.Visible = False
        '
        'txtMargenPrecio2
        '
        Me.txtMargenPrecio2.Location = New System.Drawing.Point(151, 119)
        Me.txtMargenPrecio2.Name = "txtMargenPrecio2"
        Me.txtMargenPrecio2.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio2.TabIndex = 13
        Me.txtMargenPrecio2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMargenPrecio2.Visible = False
        '
        'txtMargenPrecio
        '
        Me.txtMargenPrecio.Location = New System.Drawing.Point(151, 67)
        Me.txtMargenPrecio.Name = "txtMargenPrecio"
        Me.txtMargenPrecio.Size = New System.Drawing.Size(56, 20)
        Me.txtMargenPrecio.TabIndex = 3
        Me.txtMargenPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecio
        '
        Me.txtPrecio.Location = New System.Drawing.Point(213, 67)
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(77, 20)
        Me.txtPrecio.TabIndex = 4
        Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(66, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Calculo"
        '
        'txtDto
        '
        Me.txtDto.Location = New System.Drawing.Point(296, 67)
        Me.txtDto.Name = "txtDto"
        Me.txtDto.Size = New System.Drawing.Size(57, 20)
        Me.txtDto.TabIndex = 5
        Me.txtDto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbTipoRetencion
        '
        Me.lbTipoRetencion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTipoRetencion.Location = New System.Drawing.Point(506, 39)
        Me.lbTipoRetencion.Name = "lbTipoRetencion"
        Me.lbTipoRetencion.Size = New System.Drawing.Size(60, 13)
        Me.lbTipoRetencion.TabIndex = 22
        Me.lbTipoRetencion.Visible = False
        '
        'txtConcepto
        '
        Me.txtConcepto.Location = New System.Drawing.Point(151, 23)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(507, 20)
        Me.txtConcepto.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(505, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Ret.:"
        '
        'txtIva
        '
        Me.txtIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIva.FormattingEnabled = True
        Me.txtIva.Location = New System.Drawing.Point(441, 67)
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(64, 21)
        Me.txtIva.TabIndex = 7
        '
        'lbtipoIva
        '
        Me.lbtipoIva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIva.Location = New System.Drawing.Point(430, 38)
        Me.lbtipoIva.Name = "lbtipoIva"
        Me.lbtipoIva.Size = New System.Drawing.Size(69, 13)
        Me.lbtipoIva.TabIndex = 21
        Me.lbtipoIva.Visible = False
        '
        'txtRet
        '
        Me.txtRet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtRet.FormattingEnabled = True
        Me.txtRet.Location = New System.Drawing.Point(511, 66)
        Me.txtRet.Name = "txtRet"
        Me.txtRet.Size = New System.Drawing.Size(64, 21)
        Me.txtRet.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(439, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "IVA:"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(661, 132)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(28, 28)
        Me.btnAceptar.TabIndex = 1
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'frmEditarMaterial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(691, 161)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gbMaterial)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarMaterial"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Material"
        Me.gbMaterial.ResumeLayout(False)
        Me.pnGrupo.ResumeLayout(False)
        Me.pnGrupo.PerformLayout()
        Me.pnMaterial.ResumeLayout(False)
        Me.pnMaterial.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtAviso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbMaterial As GroupBox
    Friend WithEvents txtCalculo As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lbTipoRetencion As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lbtipoIva As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtRet As ComboBox
    Friend WithEvents txtIva As ComboBox
    Friend WithEvents txtConcepto As TextBox
    Friend WithEvents txtPrecio As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lbDestino As Label
    Friend WithEvents lbId As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnAceptar As Button
    Friend WithEvents txtDto As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtSubTotalPartida As TextBox
    Friend WithEvents pnGrupo As Panel
    Friend WithEvents pnMaterial As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents txtGrupo As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label17 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents txtPrecio6 As TextBox
    Friend WithEvents txtPrecio5 As TextBox
    Friend WithEvents txtMargenPrecio6 As TextBox
    Friend WithEvents txtMargenPrecio5 As TextBox
    Friend WithEvents txtPrecio4 As TextBox
    Friend WithEvents txtMargenPrecio4 As TextBox
    Friend WithEvents txtPrecio3 As TextBox
    Friend WithEvents txtMargenPrecio3 As TextBox
    Friend WithEvents txtPrecio1 As TextBox
    Friend WithEvents txtPrecio2 As TextBox
    Friend WithEvents txtMargenPrecio1 As TextBox
    Friend WithEvents txtMargenPrecio2 As TextBox
    Friend WithEvents txtMargenPrecio As TextBox
    Friend WithEvents txtReferencia As ComboBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txtTotalPartida As TextBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents txtAviso As NumericUpDown
    Friend WithEvents Label7 As Label

End Class
