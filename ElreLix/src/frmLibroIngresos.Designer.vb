<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLibroIngresos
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
        Me.components = New System.ComponentModel.Container
        Me.txtTotalBases = New System.Windows.Forms.Label
        Me.txtTotalIvas = New System.Windows.Forms.Label
        Me.txtTotalRecargos = New System.Windows.Forms.Label
        Me.txtTotalretenciones = New System.Windows.Forms.Label
        Me.txtTotalTotales = New System.Windows.Forms.Label
        Me.lvListado = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbTiempoBusqueda = New System.Windows.Forms.Label
        Me.txtMes = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbid = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDesdeFecha = New System.Windows.Forms.TextBox
        Me.lbDesdeEjercicio = New System.Windows.Forms.Label
        Me.txtHastaFecha = New System.Windows.Forms.TextBox
        Me.lbHastaEjercicio = New System.Windows.Forms.Label
        Me.txtBuscar = New System.Windows.Forms.TextBox
        Me.txtTipoBusqueda = New System.Windows.Forms.ComboBox
        Me.opConcepto = New System.Windows.Forms.RadioButton
        Me.opNumero = New System.Windows.Forms.RadioButton
        Me.tmBusqueda = New System.Windows.Forms.Timer(Me.components)
        Me.lbRegistros = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTotalBases
        '
        Me.txtTotalBases.BackColor = System.Drawing.Color.White
        Me.txtTotalBases.Location = New System.Drawing.Point(621, 552)
        Me.txtTotalBases.Name = "txtTotalBases"
        Me.txtTotalBases.Size = New System.Drawing.Size(89, 18)
        Me.txtTotalBases.TabIndex = 72
        Me.txtTotalBases.Text = "0"
        Me.txtTotalBases.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalIvas
        '
        Me.txtTotalIvas.BackColor = System.Drawing.Color.White
        Me.txtTotalIvas.Location = New System.Drawing.Point(762, 552)
        Me.txtTotalIvas.Name = "txtTotalIvas"
        Me.txtTotalIvas.Size = New System.Drawing.Size(79, 18)
        Me.txtTotalIvas.TabIndex = 73
        Me.txtTotalIvas.Text = "0"
        Me.txtTotalIvas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalRecargos
        '
        Me.txtTotalRecargos.BackColor = System.Drawing.Color.White
        Me.txtTotalRecargos.Location = New System.Drawing.Point(904, 552)
        Me.txtTotalRecargos.Name = "txtTotalRecargos"
        Me.txtTotalRecargos.Size = New System.Drawing.Size(79, 18)
        Me.txtTotalRecargos.TabIndex = 74
        Me.txtTotalRecargos.Text = "0"
        Me.txtTotalRecargos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalretenciones
        '
        Me.txtTotalretenciones.BackColor = System.Drawing.Color.White
        Me.txtTotalretenciones.Location = New System.Drawing.Point(1044, 552)
        Me.txtTotalretenciones.Name = "txtTotalretenciones"
        Me.txtTotalretenciones.Size = New System.Drawing.Size(78, 18)
        Me.txtTotalretenciones.TabIndex = 75
        Me.txtTotalretenciones.Text = "0"
        Me.txtTotalretenciones.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalTotales
        '
        Me.txtTotalTotales.BackColor = System.Drawing.Color.White
        Me.txtTotalTotales.Location = New System.Drawing.Point(1121, 552)
        Me.txtTotalTotales.Name = "txtTotalTotales"
        Me.txtTotalTotales.Size = New System.Drawing.Size(90, 18)
        Me.txtTotalTotales.TabIndex = 76
        Me.txtTotalTotales.Text = "0"
        Me.txtTotalTotales.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader16, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(0, 66)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(1354, 485)
        Me.lvListado.TabIndex = 71
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Fecha"
        Me.ColumnHeader2.Width = 70
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Num."
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 70
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Concepto"
        Me.ColumnHeader4.Width = 240
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Descripción"
        Me.ColumnHeader16.Width = 240
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Base imp."
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 90
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "%"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 50
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "IVA"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "%"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 50
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "R.E."
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 90
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "%"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 50
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Ret."
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader11.Width = 90
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Total"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader12.Width = 90
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Modelos afectados"
        Me.ColumnHeader13.Width = 120
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "CIF"
        Me.ColumnHeader14.Width = 0
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "CLIENTE"
        Me.ColumnHeader15.Width = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbTiempoBusqueda)
        Me.GroupBox1.Controls.Add(Me.txtMes)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lbid)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtDesdeFecha)
        Me.GroupBox1.Controls.Add(Me.lbDesdeEjercicio)
        Me.GroupBox1.Controls.Add(Me.txtHastaFecha)
        Me.GroupBox1.Controls.Add(Me.lbHastaEjercicio)
        Me.GroupBox1.Controls.Add(Me.txtBuscar)
        Me.GroupBox1.Controls.Add(Me.txtTipoBusqueda)
        Me.GroupBox1.Controls.Add(Me.opConcepto)
        Me.GroupBox1.Controls.Add(Me.opNumero)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1354, 64)
        Me.GroupBox1.TabIndex = 70
        Me.GroupBox1.TabStop = False
        '
        'lbTiempoBusqueda
        '
        Me.lbTiempoBusqueda.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTiempoBusqueda.Location = New System.Drawing.Point(806, 39)
        Me.lbTiempoBusqueda.Name = "lbTiempoBusqueda"
        Me.lbTiempoBusqueda.Size = New System.Drawing.Size(12, 18)
        Me.lbTiempoBusqueda.TabIndex = 93
        Me.lbTiempoBusqueda.Text = "0"
        Me.lbTiempoBusqueda.Visible = False
        '
        'txtMes
        '
        Me.txtMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtMes.FormattingEnabled = True
        Me.txtMes.Items.AddRange(New Object() {"", "Enero", "Febrero", "Marzo", "1º Trimestre", "Abril", "Mayo", "Junio", "2º Trimestre", "Julio", "Agosto", "Septiembre", "3º Trimestre", "Octubre", "Noviembre", "Diciembre", "4º Trimestre"})
        Me.txtMes.Location = New System.Drawing.Point(1222, 10)
        Me.txtMes.Name = "txtMes"
        Me.txtMes.Size = New System.Drawing.Size(126, 21)
        Me.txtMes.TabIndex = 87
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(1187, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Mes:"
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(124, 12)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(31, 15)
        Me.lbid.TabIndex = 7
        Me.lbid.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1100, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Desde:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1244, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "hasta:"
        '
        'txtDesdeFecha
        '
        Me.txtDesdeFecha.Location = New System.Drawing.Point(1139, 37)
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtDesdeFecha.TabIndex = 5
        Me.txtDesdeFecha.Text = "01/01"
        '
        'lbDesdeEjercicio
        '
        Me.lbDesdeEjercicio.AutoSize = True
        Me.lbDesdeEjercicio.Location = New System.Drawing.Point(1172, 40)
        Me.lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        Me.lbDesdeEjercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbDesdeEjercicio.TabIndex = 4
        '
        'txtHastaFecha
        '
        Me.txtHastaFecha.Location = New System.Drawing.Point(1283, 37)
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtHastaFecha.TabIndex = 5
        Me.txtHastaFecha.Text = "31/12"
        '
        'lbHastaEjercicio
        '
        Me.lbHastaEjercicio.AutoSize = True
        Me.lbHastaEjercicio.Location = New System.Drawing.Point(1316, 40)
        Me.lbHastaEjercicio.Name = "lbHastaEjercicio"
        Me.lbHastaEjercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbHastaEjercicio.TabIndex = 4
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(10, 37)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(803, 20)
        Me.txtBuscar.TabIndex = 2
        '
        'txtTipoBusqueda
        '
        Me.txtTipoBusqueda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoBusqueda.FormattingEnabled = True
        Me.txtTipoBusqueda.Items.AddRange(New Object() {"orden alfabetico", "contenido"})
        Me.txtTipoBusqueda.Location = New System.Drawing.Point(691, 9)
        Me.txtTipoBusqueda.Name = "txtTipoBusqueda"
        Me.txtTipoBusqueda.Size = New System.Drawing.Size(122, 21)
        Me.txtTipoBusqueda.TabIndex = 1
        '
        'opConcepto
        '
        Me.opConcepto.AutoSize = True
        Me.opConcepto.Checked = True
        Me.opConcepto.Location = New System.Drawing.Point(600, 10)
        Me.opConcepto.Name = "opConcepto"
        Me.opConcepto.Size = New System.Drawing.Size(89, 17)
        Me.opConcepto.TabIndex = 0
        Me.opConcepto.TabStop = True
        Me.opConcepto.Text = "Concepto por"
        Me.opConcepto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.opConcepto.UseVisualStyleBackColor = True
        '
        'opNumero
        '
        Me.opNumero.AutoSize = True
        Me.opNumero.Location = New System.Drawing.Point(10, 10)
        Me.opNumero.Name = "opNumero"
        Me.opNumero.Size = New System.Drawing.Size(78, 17)
        Me.opNumero.TabIndex = 0
        Me.opNumero.TabStop = True
        Me.opNumero.Text = "por numero"
        Me.opNumero.UseVisualStyleBackColor = True
        '
        'lbRegistros
        '
        Me.lbRegistros.Location = New System.Drawing.Point(12, 552)
        Me.lbRegistros.Name = "lbRegistros"
        Me.lbRegistros.Size = New System.Drawing.Size(189, 15)
        Me.lbRegistros.TabIndex = 78
        '
        'frmLibroIngresos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1355, 572)
        Me.Controls.Add(Me.lbRegistros)
        Me.Controls.Add(Me.txtTotalBases)
        Me.Controls.Add(Me.txtTotalIvas)
        Me.Controls.Add(Me.txtTotalRecargos)
        Me.Controls.Add(Me.txtTotalretenciones)
        Me.Controls.Add(Me.txtTotalTotales)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmLibroIngresos"
        Me.Text = "ibroIngresos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtTotalBases As System.Windows.Forms.Label
    Friend WithEvents txtTotalIvas As System.Windows.Forms.Label
    Friend WithEvents txtTotalRecargos As System.Windows.Forms.Label
    Friend WithEvents txtTotalretenciones As System.Windows.Forms.Label
    Friend WithEvents txtTotalTotales As System.Windows.Forms.Label
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbTiempoBusqueda As System.Windows.Forms.Label
    Friend WithEvents txtMes As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbid As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDesdeFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbDesdeEjercicio As System.Windows.Forms.Label
    Friend WithEvents txtHastaFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbHastaEjercicio As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents txtTipoBusqueda As System.Windows.Forms.ComboBox
    Friend WithEvents opConcepto As System.Windows.Forms.RadioButton
    Friend WithEvents opNumero As System.Windows.Forms.RadioButton
    Friend WithEvents tmBusqueda As System.Windows.Forms.Timer
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbRegistros As System.Windows.Forms.Label
End Class
