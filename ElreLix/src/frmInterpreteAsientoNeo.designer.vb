<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmInterpreteAsientoNeo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.   
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.pnEditor = New System.Windows.Forms.Panel()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.txtTipoDocumento = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.gbSubcuenta = New System.Windows.Forms.GroupBox()
        Me.lbTiempoBusqueda = New System.Windows.Forms.Label()
        Me.lbsujerenciaSubcuenta = New System.Windows.Forms.Label()
        Me.btnEditarSujeto = New System.Windows.Forms.Button()
        Me.btnBuscarSubcuenta = New System.Windows.Forms.Button()
        Me.lbConceptoCuenta = New System.Windows.Forms.Label()
        Me.lbCifSujeto = New System.Windows.Forms.Label()
        Me.lbIdSujeto = New System.Windows.Forms.Label()
        Me.lbIdSubcuenta = New System.Windows.Forms.Label()
        Me.txtConceptoSubcuenta = New System.Windows.Forms.TextBox()
        Me.lbConcepto = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSubcuenta = New System.Windows.Forms.TextBox()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.gbCalculo = New System.Windows.Forms.GroupBox()
        Me.lvDesgloseAsiento = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnInterprete = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtModelosTotal = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbId = New System.Windows.Forms.Label()
        Me.gbInterprete = New System.Windows.Forms.GroupBox()
        Me.pnPaginas = New System.Windows.Forms.Panel()
        Me.lbPagina = New System.Windows.Forms.Label()
        Me.btnMaginaMas = New System.Windows.Forms.Button()
        Me.btnPaginaMenos = New System.Windows.Forms.Button()
        Me.lbFila = New System.Windows.Forms.Label()
        Me.pnControlesInterprete = New System.Windows.Forms.Panel()
        Me.btnInterpretar = New System.Windows.Forms.Button()
        Me.btnGravar = New System.Windows.Forms.Button()
        Me.btnEliminarDocumento = New System.Windows.Forms.Button()
        Me.btnDescargarDocumento = New System.Windows.Forms.Button()
        Me.btnCentrarDocumento = New System.Windows.Forms.Button()
        Me.btnInterpretarAutomatico = New System.Windows.Forms.Button()
        Me.pbInterprete = New System.Windows.Forms.PictureBox()
        Me.lbInterprete = New System.Windows.Forms.Label()
        Me.lbIdDuplicada = New System.Windows.Forms.Label()
        Me.btnAñadirDocumento = New System.Windows.Forms.Button()
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvBuzon = New System.Windows.Forms.ListView()
        Me.pnEditor.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.gbSubcuenta.SuspendLayout()
        Me.gbCalculo.SuspendLayout()
        Me.gbInterprete.SuspendLayout()
        Me.pnPaginas.SuspendLayout()
        Me.pnControlesInterprete.SuspendLayout()
        CType(Me.pbInterprete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnEditor
        '
        Me.pnEditor.Controls.Add(Me.gb1)
        Me.pnEditor.Controls.Add(Me.gbSubcuenta)
        Me.pnEditor.Controls.Add(Me.txtFecha)
        Me.pnEditor.Controls.Add(Me.Label3)
        Me.pnEditor.Controls.Add(Me.txtNumero)
        Me.pnEditor.Controls.Add(Me.gbCalculo)
        Me.pnEditor.Controls.Add(Me.lbejercicio)
        Me.pnEditor.Controls.Add(Me.Label2)
        Me.pnEditor.Controls.Add(Me.lbId)
        Me.pnEditor.Location = New System.Drawing.Point(8, -1)
        Me.pnEditor.Name = "pnEditor"
        Me.pnEditor.Size = New System.Drawing.Size(1151, 305)
        Me.pnEditor.TabIndex = 87
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.lbDestino)
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.txtTipoDocumento)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Location = New System.Drawing.Point(2, 2)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(1146, 40)
        Me.gb1.TabIndex = 72
        Me.gb1.TabStop = False
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(48, 0)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(100, 16)
        Me.lbDestino.TabIndex = 70
        Me.lbDestino.Visible = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(60, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(909, 21)
        Me.txtActividad.TabIndex = 14
        Me.txtActividad.TabStop = False
        '
        'txtTipoDocumento
        '
        Me.txtTipoDocumento.BackColor = System.Drawing.Color.White
        Me.txtTipoDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoDocumento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtTipoDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoDocumento.ForeColor = System.Drawing.Color.Blue
        Me.txtTipoDocumento.FormattingEnabled = True
        Me.txtTipoDocumento.Items.AddRange(New Object() {"Fact. Recibida", "Fact. Expedida"})
        Me.txtTipoDocumento.Location = New System.Drawing.Point(975, 13)
        Me.txtTipoDocumento.Name = "txtTipoDocumento"
        Me.txtTipoDocumento.Size = New System.Drawing.Size(165, 21)
        Me.txtTipoDocumento.TabIndex = 69
        Me.txtTipoDocumento.TabStop = False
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
        'gbSubcuenta
        '
        Me.gbSubcuenta.Controls.Add(Me.lbTiempoBusqueda)
        Me.gbSubcuenta.Controls.Add(Me.lbsujerenciaSubcuenta)
        Me.gbSubcuenta.Controls.Add(Me.btnEditarSujeto)
        Me.gbSubcuenta.Controls.Add(Me.btnBuscarSubcuenta)
        Me.gbSubcuenta.Controls.Add(Me.lbConceptoCuenta)
        Me.gbSubcuenta.Controls.Add(Me.lbCifSujeto)
        Me.gbSubcuenta.Controls.Add(Me.lbIdSujeto)
        Me.gbSubcuenta.Controls.Add(Me.lbIdSubcuenta)
        Me.gbSubcuenta.Controls.Add(Me.txtConceptoSubcuenta)
        Me.gbSubcuenta.Controls.Add(Me.lbConcepto)
        Me.gbSubcuenta.Controls.Add(Me.Label1)
        Me.gbSubcuenta.Controls.Add(Me.txtSubcuenta)
        Me.gbSubcuenta.Location = New System.Drawing.Point(2, 41)
        Me.gbSubcuenta.Name = "gbSubcuenta"
        Me.gbSubcuenta.Size = New System.Drawing.Size(914, 72)
        Me.gbSubcuenta.TabIndex = 78
        Me.gbSubcuenta.TabStop = False
        '
        'lbTiempoBusqueda
        '
        Me.lbTiempoBusqueda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTiempoBusqueda.Location = New System.Drawing.Point(841, 41)
        Me.lbTiempoBusqueda.Name = "lbTiempoBusqueda"
        Me.lbTiempoBusqueda.Size = New System.Drawing.Size(12, 17)
        Me.lbTiempoBusqueda.TabIndex = 95
        Me.lbTiempoBusqueda.Text = "0"
        Me.lbTiempoBusqueda.Visible = False
        '
        'lbsujerenciaSubcuenta
        '
        Me.lbsujerenciaSubcuenta.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbsujerenciaSubcuenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbsujerenciaSubcuenta.Location = New System.Drawing.Point(74, 62)
        Me.lbsujerenciaSubcuenta.Name = "lbsujerenciaSubcuenta"
        Me.lbsujerenciaSubcuenta.Size = New System.Drawing.Size(796, 11)
        Me.lbsujerenciaSubcuenta.TabIndex = 71
        Me.lbsujerenciaSubcuenta.Visible = False
        '
        'btnEditarSujeto
        '
        Me.btnEditarSujeto.BackColor = System.Drawing.SystemColors.Control
        Me.btnEditarSujeto.Image = My.Resources.Resources.draw_freehand
        Me.btnEditarSujeto.Location = New System.Drawing.Point(869, 42)
        Me.btnEditarSujeto.Name = "btnEditarSujeto"
        Me.btnEditarSujeto.Size = New System.Drawing.Size(20, 20)
        Me.btnEditarSujeto.TabIndex = 34
        Me.btnEditarSujeto.UseVisualStyleBackColor = False
        '
        'btnBuscarSubcuenta
        '
        Me.btnBuscarSubcuenta.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarSubcuenta.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarSubcuenta.Location = New System.Drawing.Point(160, 17)
        Me.btnBuscarSubcuenta.Name = "btnBuscarSubcuenta"
        Me.btnBuscarSubcuenta.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarSubcuenta.TabIndex = 34
        Me.btnBuscarSubcuenta.UseVisualStyleBackColor = False
        '
        'lbConceptoCuenta
        '
        Me.lbConceptoCuenta.AutoSize = True
        Me.lbConceptoCuenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbConceptoCuenta.Location = New System.Drawing.Point(186, 22)
        Me.lbConceptoCuenta.Name = "lbConceptoCuenta"
        Me.lbConceptoCuenta.Size = New System.Drawing.Size(0, 13)
        Me.lbConceptoCuenta.TabIndex = 33
        '
        'lbCifSujeto
        '
        Me.lbCifSujeto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbCifSujeto.Location = New System.Drawing.Point(500, 14)
        Me.lbCifSujeto.Name = "lbCifSujeto"
        Me.lbCifSujeto.Size = New System.Drawing.Size(114, 18)
        Me.lbCifSujeto.TabIndex = 32
        Me.lbCifSujeto.Visible = False
        '
        'lbIdSujeto
        '
        Me.lbIdSujeto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSujeto.Location = New System.Drawing.Point(464, 14)
        Me.lbIdSujeto.Name = "lbIdSujeto"
        Me.lbIdSujeto.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSujeto.TabIndex = 32
        Me.lbIdSujeto.Visible = False
        '
        'lbIdSubcuenta
        '
        Me.lbIdSubcuenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuenta.Location = New System.Drawing.Point(428, 14)
        Me.lbIdSubcuenta.Name = "lbIdSubcuenta"
        Me.lbIdSubcuenta.Size = New System.Drawing.Size(30, 18)
        Me.lbIdSubcuenta.TabIndex = 32
        Me.lbIdSubcuenta.Visible = False
        '
        'txtConceptoSubcuenta
        '
        Me.txtConceptoSubcuenta.Location = New System.Drawing.Point(74, 42)
        Me.txtConceptoSubcuenta.Name = "txtConceptoSubcuenta"
        Me.txtConceptoSubcuenta.Size = New System.Drawing.Size(796, 20)
        Me.txtConceptoSubcuenta.TabIndex = 1
        '
        'lbConcepto
        '
        Me.lbConcepto.AutoSize = True
        Me.lbConcepto.Location = New System.Drawing.Point(6, 45)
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
        'txtSubcuenta
        '
        Me.txtSubcuenta.Location = New System.Drawing.Point(74, 17)
        Me.txtSubcuenta.Name = "txtSubcuenta"
        Me.txtSubcuenta.Size = New System.Drawing.Size(86, 20)
        Me.txtSubcuenta.TabIndex = 0
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(966, 58)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 81
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(922, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 80
        Me.Label3.Text = "Numero"
        '
        'txtNumero
        '
        Me.txtNumero.Location = New System.Drawing.Point(966, 81)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(179, 20)
        Me.txtNumero.TabIndex = 82
        Me.txtNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'gbCalculo
        '
        Me.gbCalculo.Controls.Add(Me.lvDesgloseAsiento)
        Me.gbCalculo.Controls.Add(Me.pnInterprete)
        Me.gbCalculo.Controls.Add(Me.Label11)
        Me.gbCalculo.Controls.Add(Me.txtTotal)
        Me.gbCalculo.Controls.Add(Me.Label13)
        Me.gbCalculo.Controls.Add(Me.txtModelosTotal)
        Me.gbCalculo.Location = New System.Drawing.Point(2, 113)
        Me.gbCalculo.Name = "gbCalculo"
        Me.gbCalculo.Size = New System.Drawing.Size(1146, 189)
        Me.gbCalculo.TabIndex = 85
        Me.gbCalculo.TabStop = False
        '
        'lvDesgloseAsiento
        '
        Me.lvDesgloseAsiento.AllowDrop = True
        Me.lvDesgloseAsiento.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader17, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12})
        Me.lvDesgloseAsiento.FullRowSelect = True
        Me.lvDesgloseAsiento.GridLines = True
        Me.lvDesgloseAsiento.HideSelection = False
        Me.lvDesgloseAsiento.Location = New System.Drawing.Point(9, 51)
        Me.lvDesgloseAsiento.Name = "lvDesgloseAsiento"
        Me.lvDesgloseAsiento.Size = New System.Drawing.Size(1134, 132)
        Me.lvDesgloseAsiento.TabIndex = 112
        Me.lvDesgloseAsiento.UseCompatibleStateImageBehavior = False
        Me.lvDesgloseAsiento.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "idContrapartida"
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Contrapartida"
        Me.ColumnHeader3.Width = 350
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "idTipoOperacion"
        Me.ColumnHeader17.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Tipo de operación"
        Me.ColumnHeader4.Width = 150
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Base Imponible"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 90
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "% IVA"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Cuota IVA"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "% R.E."
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Cuota R.E."
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 80
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "% Ret."
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Cuota Ret."
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader11.Width = 80
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Modelos Afectados"
        Me.ColumnHeader12.Width = 120
        '
        'pnInterprete
        '
        Me.pnInterprete.BackColor = System.Drawing.Color.Blue
        Me.pnInterprete.Location = New System.Drawing.Point(9, 48)
        Me.pnInterprete.Name = "pnInterprete"
        Me.pnInterprete.Size = New System.Drawing.Size(1134, 2)
        Me.pnInterprete.TabIndex = 68
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(862, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Total factura"
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(942, 26)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(78, 20)
        Me.txtTotal.TabIndex = 36
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(1023, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Modelos Afectados"
        '
        'txtModelosTotal
        '
        Me.txtModelosTotal.Location = New System.Drawing.Point(1026, 26)
        Me.txtModelosTotal.Name = "txtModelosTotal"
        Me.txtModelosTotal.ReadOnly = True
        Me.txtModelosTotal.Size = New System.Drawing.Size(117, 20)
        Me.txtModelosTotal.TabIndex = 67
        Me.txtModelosTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(1000, 61)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 83
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(922, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "Fecha"
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(1115, 44)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(30, 18)
        Me.lbId.TabIndex = 84
        Me.lbId.Visible = False
        '
        'gbInterprete
        '
        Me.gbInterprete.BackColor = System.Drawing.Color.White
        Me.gbInterprete.Controls.Add(Me.pnPaginas)
        Me.gbInterprete.Controls.Add(Me.lbFila)
        Me.gbInterprete.Controls.Add(Me.pnControlesInterprete)
        Me.gbInterprete.Controls.Add(Me.pbInterprete)
        Me.gbInterprete.Controls.Add(Me.lbInterprete)
        Me.gbInterprete.Controls.Add(Me.lbIdDuplicada)
        Me.gbInterprete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbInterprete.ForeColor = System.Drawing.Color.Blue
        Me.gbInterprete.Location = New System.Drawing.Point(1161, 0)
        Me.gbInterprete.Name = "gbInterprete"
        Me.gbInterprete.Size = New System.Drawing.Size(462, 647)
        Me.gbInterprete.TabIndex = 111
        Me.gbInterprete.TabStop = False
        '
        'pnPaginas
        '
        Me.pnPaginas.Controls.Add(Me.lbPagina)
        Me.pnPaginas.Controls.Add(Me.btnMaginaMas)
        Me.pnPaginas.Controls.Add(Me.btnPaginaMenos)
        Me.pnPaginas.Location = New System.Drawing.Point(390, 43)
        Me.pnPaginas.Name = "pnPaginas"
        Me.pnPaginas.Size = New System.Drawing.Size(68, 23)
        Me.pnPaginas.TabIndex = 115
        '
        'lbPagina
        '
        Me.lbPagina.Location = New System.Drawing.Point(26, 5)
        Me.lbPagina.Name = "lbPagina"
        Me.lbPagina.Size = New System.Drawing.Size(16, 13)
        Me.lbPagina.TabIndex = 1
        Me.lbPagina.Text = "1"
        Me.lbPagina.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMaginaMas
        '
        Me.btnMaginaMas.Image = My.Resources.Resources.arrow_right
        Me.btnMaginaMas.Location = New System.Drawing.Point(45, 0)
        Me.btnMaginaMas.Name = "btnMaginaMas"
        Me.btnMaginaMas.Size = New System.Drawing.Size(23, 23)
        Me.btnMaginaMas.TabIndex = 0
        Me.btnMaginaMas.UseVisualStyleBackColor = True
        '
        'btnPaginaMenos
        '
        Me.btnPaginaMenos.Image = My.Resources.Resources._1leftarrow
        Me.btnPaginaMenos.Location = New System.Drawing.Point(0, 0)
        Me.btnPaginaMenos.Name = "btnPaginaMenos"
        Me.btnPaginaMenos.Size = New System.Drawing.Size(23, 23)
        Me.btnPaginaMenos.TabIndex = 0
        Me.btnPaginaMenos.UseVisualStyleBackColor = True
        '
        'lbFila
        '
        Me.lbFila.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFila.Location = New System.Drawing.Point(0, 23)
        Me.lbFila.Name = "lbFila"
        Me.lbFila.Size = New System.Drawing.Size(27, 21)
        Me.lbFila.TabIndex = 114
        Me.lbFila.Visible = False
        '
        'pnControlesInterprete
        '
        Me.pnControlesInterprete.Controls.Add(Me.btnInterpretar)
        Me.pnControlesInterprete.Controls.Add(Me.btnGravar)
        Me.pnControlesInterprete.Controls.Add(Me.btnEliminarDocumento)
        Me.pnControlesInterprete.Controls.Add(Me.btnDescargarDocumento)
        Me.pnControlesInterprete.Controls.Add(Me.btnCentrarDocumento)
        Me.pnControlesInterprete.Controls.Add(Me.btnInterpretarAutomatico)
        Me.pnControlesInterprete.Location = New System.Drawing.Point(245, 8)
        Me.pnControlesInterprete.Name = "pnControlesInterprete"
        Me.pnControlesInterprete.Size = New System.Drawing.Size(211, 34)
        Me.pnControlesInterprete.TabIndex = 111
        '
        'btnInterpretar
        '
        Me.btnInterpretar.Image = My.Resources.Resources.edit_find_and_replace_2
        Me.btnInterpretar.Location = New System.Drawing.Point(145, 3)
        Me.btnInterpretar.Name = "btnInterpretar"
        Me.btnInterpretar.Size = New System.Drawing.Size(30, 30)
        Me.btnInterpretar.TabIndex = 107
        Me.btnInterpretar.UseVisualStyleBackColor = True
        '
        'btnGravar
        '
        Me.btnGravar.Image = My.Resources.Resources.dialog_accept
        Me.btnGravar.Location = New System.Drawing.Point(178, 3)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(30, 30)
        Me.btnGravar.TabIndex = 107
        Me.btnGravar.UseVisualStyleBackColor = True
        '
        'btnEliminarDocumento
        '
        Me.btnEliminarDocumento.Image = My.Resources.Resources.edit_delete_21
        Me.btnEliminarDocumento.Location = New System.Drawing.Point(102, 3)
        Me.btnEliminarDocumento.Name = "btnEliminarDocumento"
        Me.btnEliminarDocumento.Size = New System.Drawing.Size(30, 30)
        Me.btnEliminarDocumento.TabIndex = 107
        Me.btnEliminarDocumento.UseVisualStyleBackColor = True
        '
        'btnDescargarDocumento
        '
        Me.btnDescargarDocumento.Image = My.Resources.Resources.document_open_51
        Me.btnDescargarDocumento.Location = New System.Drawing.Point(71, 3)
        Me.btnDescargarDocumento.Name = "btnDescargarDocumento"
        Me.btnDescargarDocumento.Size = New System.Drawing.Size(30, 30)
        Me.btnDescargarDocumento.TabIndex = 107
        Me.btnDescargarDocumento.UseVisualStyleBackColor = True
        '
        'btnCentrarDocumento
        '
        Me.btnCentrarDocumento.Image = My.Resources.Resources.edit_5
        Me.btnCentrarDocumento.Location = New System.Drawing.Point(39, 3)
        Me.btnCentrarDocumento.Name = "btnCentrarDocumento"
        Me.btnCentrarDocumento.Size = New System.Drawing.Size(30, 30)
        Me.btnCentrarDocumento.TabIndex = 107
        Me.btnCentrarDocumento.UseVisualStyleBackColor = True
        Me.btnCentrarDocumento.Visible = False
        '
        'btnInterpretarAutomatico
        '
        Me.btnInterpretarAutomatico.Image = My.Resources.Resources.media_playback_start_71
        Me.btnInterpretarAutomatico.Location = New System.Drawing.Point(3, 3)
        Me.btnInterpretarAutomatico.Name = "btnInterpretarAutomatico"
        Me.btnInterpretarAutomatico.Size = New System.Drawing.Size(30, 30)
        Me.btnInterpretarAutomatico.TabIndex = 107
        Me.btnInterpretarAutomatico.UseVisualStyleBackColor = True
        Me.btnInterpretarAutomatico.Visible = False
        '
        'pbInterprete
        '
        Me.pbInterprete.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbInterprete.Location = New System.Drawing.Point(6, 43)
        Me.pbInterprete.Name = "pbInterprete"
        Me.pbInterprete.Size = New System.Drawing.Size(452, 600)
        Me.pbInterprete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbInterprete.TabIndex = 109
        Me.pbInterprete.TabStop = False
        '
        'lbInterprete
        '
        Me.lbInterprete.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbInterprete.Location = New System.Drawing.Point(18, 15)
        Me.lbInterprete.Name = "lbInterprete"
        Me.lbInterprete.Size = New System.Drawing.Size(300, 29)
        Me.lbInterprete.TabIndex = 1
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
        'btnAñadirDocumento
        '
        Me.btnAñadirDocumento.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirDocumento.Location = New System.Drawing.Point(1132, 310)
        Me.btnAñadirDocumento.Name = "btnAñadirDocumento"
        Me.btnAñadirDocumento.Size = New System.Drawing.Size(26, 23)
        Me.btnAñadirDocumento.TabIndex = 116
        Me.btnAñadirDocumento.UseVisualStyleBackColor = True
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
        Me.ColumnHeader16.Width = 610
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "idDuplicado"
        Me.ColumnHeader1.Width = 0
        '
        'lvBuzon
        '
        Me.lvBuzon.AllowDrop = True
        Me.lvBuzon.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader1})
        Me.lvBuzon.FullRowSelect = True
        Me.lvBuzon.GridLines = True
        Me.lvBuzon.HideSelection = False
        Me.lvBuzon.Location = New System.Drawing.Point(10, 306)
        Me.lvBuzon.Name = "lvBuzon"
        Me.lvBuzon.Size = New System.Drawing.Size(1152, 340)
        Me.lvBuzon.TabIndex = 112
        Me.lvBuzon.UseCompatibleStateImageBehavior = False
        Me.lvBuzon.View = System.Windows.Forms.View.Details
        '
        'frmInterpreteAsientoNeo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1635, 658)
        Me.Controls.Add(Me.btnAñadirDocumento)
        Me.Controls.Add(Me.lvBuzon)
        Me.Controls.Add(Me.gbInterprete)
        Me.Controls.Add(Me.pnEditor)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmInterpreteAsientoNeo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Interprete Neo"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.pnEditor.ResumeLayout(False)
        Me.pnEditor.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.gbSubcuenta.ResumeLayout(False)
        Me.gbSubcuenta.PerformLayout()
        Me.gbCalculo.ResumeLayout(False)
        Me.gbCalculo.PerformLayout()
        Me.gbInterprete.ResumeLayout(False)
        Me.pnPaginas.ResumeLayout(False)
        Me.pnControlesInterprete.ResumeLayout(False)
        CType(Me.pbInterprete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnEditor As Panel
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents lbDestino As Label
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents txtTipoDocumento As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents gbSubcuenta As GroupBox
    Friend WithEvents lbTiempoBusqueda As Label
    Friend WithEvents lbsujerenciaSubcuenta As Label
    Friend WithEvents btnEditarSujeto As Button
    Friend WithEvents btnBuscarSubcuenta As Button
    Friend WithEvents lbConceptoCuenta As Label
    Friend WithEvents lbCifSujeto As Label
    Friend WithEvents lbIdSujeto As Label
    Friend WithEvents lbIdSubcuenta As Label
    Friend WithEvents txtConceptoSubcuenta As TextBox
    Friend WithEvents lbConcepto As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtSubcuenta As TextBox
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents gbCalculo As GroupBox
    Friend WithEvents pnInterprete As Panel
    Friend WithEvents Label11 As Label
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtModelosTotal As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lbId As Label
    Friend WithEvents gbInterprete As GroupBox
    Friend WithEvents pnPaginas As Panel
    Friend WithEvents lbPagina As Label
    Friend WithEvents btnMaginaMas As Button
    Friend WithEvents btnPaginaMenos As Button
    Friend WithEvents lbFila As Label
    Friend WithEvents pnControlesInterprete As Panel
    Friend WithEvents btnInterpretar As Button
    Friend WithEvents btnGravar As Button
    Friend WithEvents btnEliminarDocumento As Button
    Friend WithEvents btnDescargarDocumento As Button
    Friend WithEvents btnCentrarDocumento As Button
    Friend WithEvents btnInterpretarAutomatico As Button
    Friend WithEvents pbInterprete As PictureBox
    Friend WithEvents lbInterprete As Label
    Friend WithEvents lbIdDuplicada As Label
    Friend WithEvents lvDesgloseAsiento As ListView
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader12 As ColumnHeader
    Friend WithEvents btnAñadirDocumento As Button
    Friend WithEvents ColumnHeader17 As ColumnHeader
    Friend WithEvents ColumnHeader13 As ColumnHeader
    Friend WithEvents ColumnHeader14 As ColumnHeader
    Friend WithEvents ColumnHeader15 As ColumnHeader
    Friend WithEvents ColumnHeader16 As ColumnHeader
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents lvBuzon As ListView
End Class
