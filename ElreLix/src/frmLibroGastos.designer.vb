<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLibroGastos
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
        components = New ComponentModel.Container()
        txtTotalBases = New Label()
        txtTotalIvas = New Label()
        txtTotalRecargos = New Label()
        txtTotalretenciones = New Label()
        txtTotalTotales = New Label()
        lvListado = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader14 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        ColumnHeader9 = New ColumnHeader()
        ColumnHeader10 = New ColumnHeader()
        ColumnHeader11 = New ColumnHeader()
        ColumnHeader12 = New ColumnHeader()
        ColumnHeader13 = New ColumnHeader()
        GroupBox1 = New GroupBox()
        lbTiempoBusqueda = New Label()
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
        txtTipoBusqueda = New ComboBox()
        opNombre = New RadioButton()
        opNumero = New RadioButton()
        tmBusqueda = New Timer(components)
        lbRegistros = New Label()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' txtTotalBases
        ' 
        txtTotalBases.BackColor = Color.White
        txtTotalBases.Location = New Point(621, 552)
        txtTotalBases.Name = "txtTotalBases"
        txtTotalBases.Size = New Size(89, 18)
        txtTotalBases.TabIndex = 77
        txtTotalBases.Text = "0"
        txtTotalBases.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalIvas
        ' 
        txtTotalIvas.BackColor = Color.White
        txtTotalIvas.Location = New Point(762, 552)
        txtTotalIvas.Name = "txtTotalIvas"
        txtTotalIvas.Size = New Size(79, 18)
        txtTotalIvas.TabIndex = 78
        txtTotalIvas.Text = "0"
        txtTotalIvas.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalRecargos
        ' 
        txtTotalRecargos.BackColor = Color.White
        txtTotalRecargos.Location = New Point(904, 552)
        txtTotalRecargos.Name = "txtTotalRecargos"
        txtTotalRecargos.Size = New Size(79, 18)
        txtTotalRecargos.TabIndex = 79
        txtTotalRecargos.Text = "0"
        txtTotalRecargos.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalretenciones
        ' 
        txtTotalretenciones.BackColor = Color.White
        txtTotalretenciones.Location = New Point(1044, 552)
        txtTotalretenciones.Name = "txtTotalretenciones"
        txtTotalretenciones.Size = New Size(78, 18)
        txtTotalretenciones.TabIndex = 80
        txtTotalretenciones.Text = "0"
        txtTotalretenciones.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalTotales
        ' 
        txtTotalTotales.BackColor = Color.White
        txtTotalTotales.Location = New Point(1121, 552)
        txtTotalTotales.Name = "txtTotalTotales"
        txtTotalTotales.Size = New Size(90, 18)
        txtTotalTotales.TabIndex = 81
        txtTotalTotales.Text = "0"
        txtTotalTotales.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' lvListado
        ' 
        lvListado.CheckBoxes = True
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader3, ColumnHeader4, ColumnHeader14, ColumnHeader5, ColumnHeader6, ColumnHeader7, ColumnHeader8, ColumnHeader9, ColumnHeader10, ColumnHeader11, ColumnHeader12, ColumnHeader13})
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(0, 64)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(1353, 485)
        lvListado.TabIndex = 76
        lvListado.UseCompatibleStateImageBehavior = False
        lvListado.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = ""
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Fecha"
        ColumnHeader2.Width = 70
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Num."
        ColumnHeader3.TextAlign = HorizontalAlignment.Center
        ColumnHeader3.Width = 70
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Concepto"
        ColumnHeader4.Width = 240
        ' 
        ' ColumnHeader14
        ' 
        ColumnHeader14.Text = "Descripción"
        ColumnHeader14.Width = 240
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Base imp."
        ColumnHeader5.TextAlign = HorizontalAlignment.Right
        ColumnHeader5.Width = 90
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "%"
        ColumnHeader6.TextAlign = HorizontalAlignment.Right
        ColumnHeader6.Width = 50
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "IVA"
        ColumnHeader7.TextAlign = HorizontalAlignment.Right
        ColumnHeader7.Width = 80
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "%"
        ColumnHeader8.TextAlign = HorizontalAlignment.Right
        ColumnHeader8.Width = 50
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "R.E."
        ColumnHeader9.TextAlign = HorizontalAlignment.Right
        ColumnHeader9.Width = 90
        ' 
        ' ColumnHeader10
        ' 
        ColumnHeader10.Text = "%"
        ColumnHeader10.TextAlign = HorizontalAlignment.Right
        ColumnHeader10.Width = 50
        ' 
        ' ColumnHeader11
        ' 
        ColumnHeader11.Text = "Ret."
        ColumnHeader11.TextAlign = HorizontalAlignment.Right
        ColumnHeader11.Width = 90
        ' 
        ' ColumnHeader12
        ' 
        ColumnHeader12.Text = "Total"
        ColumnHeader12.TextAlign = HorizontalAlignment.Right
        ColumnHeader12.Width = 90
        ' 
        ' ColumnHeader13
        ' 
        ColumnHeader13.Text = "Modelos afectados"
        ColumnHeader13.Width = 120
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lbTiempoBusqueda)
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
        GroupBox1.Controls.Add(txtTipoBusqueda)
        GroupBox1.Controls.Add(opNombre)
        GroupBox1.Controls.Add(opNumero)
        GroupBox1.Location = New Point(0, 0)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(1353, 64)
        GroupBox1.TabIndex = 75
        GroupBox1.TabStop = False
        ' 
        ' lbTiempoBusqueda
        ' 
        lbTiempoBusqueda.BorderStyle = BorderStyle.FixedSingle
        lbTiempoBusqueda.Location = New Point(921, 39)
        lbTiempoBusqueda.Name = "lbTiempoBusqueda"
        lbTiempoBusqueda.Size = New Size(12, 18)
        lbTiempoBusqueda.TabIndex = 93
        lbTiempoBusqueda.Text = "0"
        lbTiempoBusqueda.Visible = False
        ' 
        ' txtMes
        ' 
        txtMes.DropDownStyle = ComboBoxStyle.DropDownList
        txtMes.FormattingEnabled = True
        txtMes.Items.AddRange(New Object() {"", "Enero", "Febrero", "Marzo", "1º Trimestre", "Abril", "Mayo", "Junio", "2º Trimestre", "Julio", "Agosto", "Septiembre", "3º Trimestre", "Octubre", "Noviembre", "Diciembre", "4º Trimestre"})
        txtMes.Location = New Point(1221, 10)
        txtMes.Name = "txtMes"
        txtMes.Size = New Size(126, 21)
        txtMes.TabIndex = 87
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(1186, 13)
        Label4.Name = "Label4"
        Label4.Size = New Size(30, 13)
        Label4.TabIndex = 86
        Label4.Text = "Mes:"
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(124, 12)
        lbid.Name = "lbid"
        lbid.Size = New Size(31, 15)
        lbid.TabIndex = 7
        lbid.Visible = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(1099, 40)
        Label2.Name = "Label2"
        Label2.Size = New Size(41, 13)
        Label2.TabIndex = 6
        Label2.Text = "Desde:"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(1243, 40)
        Label3.Name = "Label3"
        Label3.Size = New Size(36, 13)
        Label3.TabIndex = 6
        Label3.Text = "hasta:"
        ' 
        ' txtDesdeFecha
        ' 
        txtDesdeFecha.Location = New Point(1138, 37)
        txtDesdeFecha.Name = "txtDesdeFecha"
        txtDesdeFecha.Size = New Size(35, 20)
        txtDesdeFecha.TabIndex = 5
        txtDesdeFecha.Text = "01/01"
        ' 
        ' lbDesdeEjercicio
        ' 
        lbDesdeEjercicio.AutoSize = True
        lbDesdeEjercicio.Location = New Point(1171, 40)
        lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        lbDesdeEjercicio.Size = New Size(0, 13)
        lbDesdeEjercicio.TabIndex = 4
        ' 
        ' txtHastaFecha
        ' 
        txtHastaFecha.Location = New Point(1282, 37)
        txtHastaFecha.Name = "txtHastaFecha"
        txtHastaFecha.Size = New Size(35, 20)
        txtHastaFecha.TabIndex = 5
        txtHastaFecha.Text = "31/12"
        ' 
        ' lbHastaEjercicio
        ' 
        lbHastaEjercicio.AutoSize = True
        lbHastaEjercicio.Location = New Point(1315, 40)
        lbHastaEjercicio.Name = "lbHastaEjercicio"
        lbHastaEjercicio.Size = New Size(0, 13)
        lbHastaEjercicio.TabIndex = 4
        ' 
        ' txtBuscar
        ' 
        txtBuscar.Location = New Point(10, 37)
        txtBuscar.Name = "txtBuscar"
        txtBuscar.Size = New Size(923, 20)
        txtBuscar.TabIndex = 2
        ' 
        ' txtTipoBusqueda
        ' 
        txtTipoBusqueda.DropDownStyle = ComboBoxStyle.DropDownList
        txtTipoBusqueda.FormattingEnabled = True
        txtTipoBusqueda.Items.AddRange(New Object() {"orden alfabetico", "contenido"})
        txtTipoBusqueda.Location = New Point(811, 9)
        txtTipoBusqueda.Name = "txtTipoBusqueda"
        txtTipoBusqueda.Size = New Size(122, 21)
        txtTipoBusqueda.TabIndex = 1
        ' 
        ' opNombre
        ' 
        opNombre.AutoSize = True
        opNombre.Checked = True
        opNombre.Location = New Point(720, 10)
        opNombre.Name = "opNombre"
        opNombre.Size = New Size(89, 17)
        opNombre.TabIndex = 0
        opNombre.TabStop = True
        opNombre.Text = "Concepto por"
        opNombre.TextAlign = ContentAlignment.MiddleRight
        opNombre.UseVisualStyleBackColor = True
        ' 
        ' opNumero
        ' 
        opNumero.AutoSize = True
        opNumero.Location = New Point(10, 10)
        opNumero.Name = "opNumero"
        opNumero.Size = New Size(78, 17)
        opNumero.TabIndex = 0
        opNumero.TabStop = True
        opNumero.Text = "por numero"
        opNumero.UseVisualStyleBackColor = True
        ' 
        ' lbRegistros
        ' 
        lbRegistros.Location = New Point(7, 555)
        lbRegistros.Name = "lbRegistros"
        lbRegistros.Size = New Size(189, 15)
        lbRegistros.TabIndex = 82
        ' 
        ' frmLibroGastos
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(1355, 573)
        Controls.Add(lbRegistros)
        Controls.Add(txtTotalBases)
        Controls.Add(txtTotalIvas)
        Controls.Add(txtTotalRecargos)
        Controls.Add(txtTotalretenciones)
        Controls.Add(txtTotalTotales)
        Controls.Add(lvListado)
        Controls.Add(GroupBox1)
        FormBorderStyle = FormBorderStyle.None
        Name = "frmLibroGastos"
        Text = "frmLibroGastos"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents txtTotalBases As Label
    Friend WithEvents txtTotalIvas As Label
    Friend WithEvents txtTotalRecargos As Label
    Friend WithEvents txtTotalretenciones As Label
    Friend WithEvents txtTotalTotales As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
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
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbTiempoBusqueda As Label
    Friend WithEvents txtMes As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lbid As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDesdeFecha As TextBox
    Friend WithEvents lbDesdeEjercicio As Label
    Friend WithEvents txtHastaFecha As TextBox
    Friend WithEvents lbHastaEjercicio As Label
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents txtTipoBusqueda As ComboBox
    Friend WithEvents opNombre As RadioButton
    Friend WithEvents opNumero As RadioButton
    Friend WithEvents tmBusqueda As Timer
    Friend WithEvents ColumnHeader13 As ColumnHeader
    Friend WithEvents ColumnHeader14 As ColumnHeader
    Friend WithEvents lbRegistros As Label
End Class
