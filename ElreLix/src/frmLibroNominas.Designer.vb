<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLibroNominas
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
        components = New ComponentModel.Container()
        lbRegistros = New Label()
        txtTotalCoste = New Label()
        txtTotaltc1 = New Label()
        txtTotalIrppf = New Label()
        txtTotalSSEmpresa = New Label()
        txtTotalLiquido = New Label()
        lvListado = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader9 = New ColumnHeader()
        ColumnHeader11 = New ColumnHeader()
        ColumnHeader12 = New ColumnHeader()
        ColumnHeader13 = New ColumnHeader()
        GroupBox1 = New GroupBox()
        txtMes = New ComboBox()
        Label4 = New Label()
        lbid = New Label()
        Label2 = New Label()
        Label3 = New Label()
        txtDesdeFecha = New TextBox()
        lbDesdeEjercicio = New Label()
        txtHastaFecha = New TextBox()
        lbHastaEjercicio = New Label()
        txtBuscar = New TextBox()
        txtTotalBruto = New Label()
        tmBuscar = New Timer(components)
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' lbRegistros
        lbRegistros.Location = New Point(12, 554)
        lbRegistros.Name = "lbRegistros"
        lbRegistros.Size = New Size(189, 15)
        lbRegistros.TabIndex = 86
        ' txtTotalCoste
        txtTotalCoste.BackColor = Color.White
        txtTotalCoste.Location = New Point(881, 554)
        txtTotalCoste.Name = "txtTotalCoste"
        txtTotalCoste.Size = New Size(89, 18)
        txtTotalCoste.TabIndex = 81
        txtTotalCoste.Text = "0"
        txtTotalCoste.TextAlign = ContentAlignment.MiddleRight
        ' txtTotaltc1
        txtTotaltc1.BackColor = Color.White
        txtTotaltc1.Location = New Point(982, 554)
        txtTotaltc1.Name = "txtTotaltc1"
        txtTotaltc1.Size = New Size(79, 18)
        txtTotaltc1.TabIndex = 82
        txtTotaltc1.Text = "0"
        txtTotaltc1.TextAlign = ContentAlignment.MiddleRight
        ' txtTotalIrppf
        txtTotalIrppf.BackColor = Color.White
        txtTotalIrppf.Location = New Point(1072, 554)
        txtTotalIrppf.Name = "txtTotalIrppf"
        txtTotalIrppf.Size = New Size(79, 18)
        txtTotalIrppf.TabIndex = 83
        txtTotalIrppf.Text = "0"
        txtTotalIrppf.TextAlign = ContentAlignment.MiddleRight
        ' txtTotalSSEmpresa
        txtTotalSSEmpresa.BackColor = Color.White
        txtTotalSSEmpresa.Location = New Point(1163, 554)
        txtTotalSSEmpresa.Name = "txtTotalSSEmpresa"
        txtTotalSSEmpresa.Size = New Size(78, 18)
        txtTotalSSEmpresa.TabIndex = 84
        txtTotalSSEmpresa.Text = "0"
        txtTotalSSEmpresa.TextAlign = ContentAlignment.MiddleRight
        ' txtTotalLiquido
        txtTotalLiquido.BackColor = Color.White
        txtTotalLiquido.Location = New Point(1244, 554)
        txtTotalLiquido.Name = "txtTotalLiquido"
        txtTotalLiquido.Size = New Size(90, 18)
        txtTotalLiquido.TabIndex = 85
        txtTotalLiquido.Text = "0"
        txtTotalLiquido.TextAlign = ContentAlignment.MiddleRight
        ' lvListado
        lvListado.CheckBoxes = True
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader3, ColumnHeader5, ColumnHeader7, ColumnHeader9, ColumnHeader11, ColumnHeader12, ColumnHeader13})
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(0, 52)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(1354, 501)
        lvListado.TabIndex = 80
        lvListado.UseCompatibleStateImageBehavior = False
        lvListado.View = View.Details
        ' ColumnHeader1
        ColumnHeader1.Text = ""
        ColumnHeader1.Width = 0
        ' ColumnHeader2
        ColumnHeader2.Text = "Fecha"
        ColumnHeader2.Width = 70
        ' ColumnHeader3
        ColumnHeader3.Text = "Obrero"
        ColumnHeader3.Width = 720
        ' ColumnHeader5
        ColumnHeader5.Text = "S. Bruto"
        ColumnHeader5.TextAlign = HorizontalAlignment.Right
        ColumnHeader5.Width = 90
        ' ColumnHeader7
        ColumnHeader7.Text = "Coste Emp."
        ColumnHeader7.TextAlign = HorizontalAlignment.Right
        ColumnHeader7.Width = 90
        ' ColumnHeader9
        ColumnHeader9.Text = "TC1"
        ColumnHeader9.TextAlign = HorizontalAlignment.Right
        ColumnHeader9.Width = 90
        ' ColumnHeader11
        ColumnHeader11.Text = "IRPF"
        ColumnHeader11.TextAlign = HorizontalAlignment.Right
        ColumnHeader11.Width = 90
        ' ColumnHeader12
        ColumnHeader12.Text = "S.S. Empresa"
        ColumnHeader12.TextAlign = HorizontalAlignment.Right
        ColumnHeader12.Width = 90
        ' ColumnHeader13
        ColumnHeader13.Text = "Liquido"
        ColumnHeader13.TextAlign = HorizontalAlignment.Right
        ColumnHeader13.Width = 90
        ' GroupBox1
        GroupBox1.Controls.Add(txtMes)
        GroupBox1.Controls.Add(Label4)
        GroupBox1.Controls.Add(lbid)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtDesdeFecha)
        GroupBox1.Controls.Add(lbDesdeEjercicio)
        GroupBox1.Controls.Add(txtHastaFecha)
        GroupBox1.Controls.Add(lbHastaEjercicio)
        GroupBox1.Controls.Add(txtBuscar)
        GroupBox1.Location = New Point(0, 2)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(1354, 44)
        GroupBox1.TabIndex = 79
        GroupBox1.TabStop = False
        ' txtMes
        txtMes.DropDownStyle = ComboBoxStyle.DropDownList
        txtMes.FormattingEnabled = True
        txtMes.Items.AddRange(New Object() {"", "Enero", "Febrero", "Marzo", "1º Trimestre", "Abril", "Mayo", "Junio", "2º Trimestre", "Julio", "Agosto", "Septiembre", "3º Trimestre", "Octubre", "Noviembre", "Diciembre", "4º Trimestre"})
        txtMes.Location = New Point(959, 15)
        txtMes.Name = "txtMes"
        txtMes.Size = New Size(126, 21)
        txtMes.TabIndex = 87
        ' Label4
        Label4.AutoSize = True
        Label4.Location = New Point(924, 18)
        Label4.Name = "Label4"
        Label4.Size = New Size(30, 13)
        Label4.TabIndex = 86
        Label4.Text = "Mes:"
        ' lbid
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(124, 2)
        lbid.Name = "lbid"
        lbid.Size = New Size(31, 15)
        lbid.TabIndex = 7
        lbid.Visible = False
        ' Label2
        Label2.AutoSize = True
        Label2.Location = New Point(1100, 18)
        Label2.Name = "Label2"
        Label2.Size = New Size(41, 13)
        Label2.TabIndex = 6
        Label2.Text = "Desde:"
        ' Label3
        Label3.AutoSize = True
        Label3.Location = New Point(1244, 18)
        Label3.Name = "Label3"
        Label3.Size = New Size(36, 13)
        Label3.TabIndex = 6
        Label3.Text = "hasta:"
        ' txtDesdeFecha
        txtDesdeFecha.Location = New Point(1139, 15)
        txtDesdeFecha.Name = "txtDesdeFecha"
        txtDesdeFecha.Size = New Size(35, 20)
        txtDesdeFecha.TabIndex = 5
        txtDesdeFecha.Text = "01/01"
        ' lbDesdeEjercicio
        lbDesdeEjercicio.AutoSize = True
        lbDesdeEjercicio.Location = New Point(1172, 18)
        lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        lbDesdeEjercicio.Size = New Size(0, 13)
        lbDesdeEjercicio.TabIndex = 4
        ' txtHastaFecha
        txtHastaFecha.Location = New Point(1283, 15)
        txtHastaFecha.Name = "txtHastaFecha"
        txtHastaFecha.Size = New Size(35, 20)
        txtHastaFecha.TabIndex = 5
        txtHastaFecha.Text = "31/12"
        ' lbHastaEjercicio
        lbHastaEjercicio.AutoSize = True
        lbHastaEjercicio.Location = New Point(1316, 18)
        lbHastaEjercicio.Name = "lbHastaEjercicio"
        lbHastaEjercicio.Size = New Size(0, 13)
        lbHastaEjercicio.TabIndex = 4
        ' txtBuscar
        txtBuscar.Location = New Point(10, 15)
        txtBuscar.Name = "txtBuscar"
        txtBuscar.Size = New Size(894, 20)
        txtBuscar.TabIndex = 2
        ' txtTotalBruto
        txtTotalBruto.BackColor = Color.White
        txtTotalBruto.Location = New Point(791, 554)
        txtTotalBruto.Name = "txtTotalBruto"
        txtTotalBruto.Size = New Size(89, 18)
        txtTotalBruto.TabIndex = 81
        txtTotalBruto.Text = "0"
        txtTotalBruto.TextAlign = ContentAlignment.MiddleRight
        ' tmBuscar
        tmBuscar.Interval = 500
        ' frmLibroNominas
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(1355, 572)
        Controls.Add(lbRegistros)
        Controls.Add(txtTotalBruto)
        Controls.Add(txtTotalCoste)
        Controls.Add(txtTotaltc1)
        Controls.Add(txtTotalIrppf)
        Controls.Add(txtTotalSSEmpresa)
        Controls.Add(txtTotalLiquido)
        Controls.Add(lvListado)
        Controls.Add(GroupBox1)
        FormBorderStyle = FormBorderStyle.None
        Name = "frmLibroNominas"
        Text = "frmLibroNominas"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents lbRegistros As Label
    Friend WithEvents txtTotalCoste As Label
    Friend WithEvents txtTotaltc1 As Label
    Friend WithEvents txtTotalIrppf As Label
    Friend WithEvents txtTotalSSEmpresa As Label
    Friend WithEvents txtTotalLiquido As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader12 As ColumnHeader
    Friend WithEvents ColumnHeader13 As ColumnHeader
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtMes As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDesdeFecha As TextBox
    Friend WithEvents lbDesdeEjercicio As Label
    Friend WithEvents txtHastaFecha As TextBox
    Friend WithEvents lbHastaEjercicio As Label
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents lbid As Label
    Friend WithEvents txtTotalBruto As Label
    Friend WithEvents tmBuscar As Timer
End Class
