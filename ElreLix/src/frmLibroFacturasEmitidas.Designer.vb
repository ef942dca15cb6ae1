<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLibroFacturasEmitidas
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
        lvListado = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader14 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        ColumnHeader9 = New ColumnHeader()
        ColumnHeader10 = New ColumnHeader()
        ColumnHeader11 = New ColumnHeader()
        ColumnHeader12 = New ColumnHeader()
        ColumnHeader13 = New ColumnHeader()
        ColumnHeader15 = New ColumnHeader()
        ColumnHeader16 = New ColumnHeader()
        ColumnHeader17 = New ColumnHeader()
        ColumnHeader18 = New ColumnHeader()
        ColumnHeader19 = New ColumnHeader()
        ColumnHeader20 = New ColumnHeader()
        ColumnHeader21 = New ColumnHeader()
        ColumnHeader22 = New ColumnHeader()
        ColumnHeader23 = New ColumnHeader()
        ColumnHeader24 = New ColumnHeader()
        ColumnHeader25 = New ColumnHeader()
        ColumnHeader26 = New ColumnHeader()
        ColumnHeader27 = New ColumnHeader()
        ColumnHeader28 = New ColumnHeader()
        ColumnHeader29 = New ColumnHeader()
        ColumnHeader30 = New ColumnHeader()
        cmsListado = New ContextMenuStrip(components)
        VerDocumentoToolStripMenuItem = New ToolStripMenuItem()
        CambiarDeActividadToolStripMenuItem = New ToolStripMenuItem()
        SaldarPor570CajaToolStripMenuItem = New ToolStripMenuItem()
        DescargarDocumentosToolStripMenuItem = New ToolStripMenuItem()
        GroupBox1 = New GroupBox()
        lbTiempoBusqueda = New Label()
        txtMes = New ComboBox()
        Label4 = New Label()
        Label2 = New Label()
        Label3 = New Label()
        txtDesdeFecha = New TextBox()
        lbDesdeEjercicio = New Label()
        txtHastaFecha = New TextBox()
        lbHastaEjercicio = New Label()
        txtBuscar = New TextBox()
        tmBusqueda = New Timer(components)
        txtTotalBases = New Label()
        txtTotalIvas = New Label()
        txtTotalRecargos = New Label()
        txtTotalretenciones = New Label()
        txtTotalTotales = New Label()
        lbMensajeLv = New Label()
        lbRegistros = New Label()
        cmsListado.SuspendLayout()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' lvListado
        ' 
        lvListado.CheckBoxes = True
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader3, ColumnHeader14, ColumnHeader4, ColumnHeader5, ColumnHeader6, ColumnHeader7, ColumnHeader8, ColumnHeader9, ColumnHeader10, ColumnHeader11, ColumnHeader12, ColumnHeader13, ColumnHeader15, ColumnHeader16, ColumnHeader17, ColumnHeader18, ColumnHeader19, ColumnHeader20, ColumnHeader21, ColumnHeader22, ColumnHeader23, ColumnHeader24, ColumnHeader25, ColumnHeader26, ColumnHeader27, ColumnHeader28, ColumnHeader29, ColumnHeader30})
        lvListado.ContextMenuStrip = cmsListado
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(3, 42)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(1352, 508)
        lvListado.TabIndex = 64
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
        ' ColumnHeader14
        ' 
        ColumnHeader14.Text = "Concepto"
        ColumnHeader14.Width = 235
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Cliente/Deudor"
        ColumnHeader4.Width = 240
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
        ColumnHeader9.Width = 80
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
        ColumnHeader11.Width = 80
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
        ColumnHeader13.Width = 110
        ' 
        ' ColumnHeader15
        ' 
        ColumnHeader15.Text = "cif"
        ColumnHeader15.Width = 0
        ' 
        ' ColumnHeader16
        ' 
        ColumnHeader16.Text = "cliente"
        ColumnHeader16.Width = 0
        ' 
        ' ColumnHeader17
        ' 
        ColumnHeader17.Text = "PDF"
        ColumnHeader17.TextAlign = HorizontalAlignment.Center
        ColumnHeader17.Width = 35
        ' 
        ' ColumnHeader18
        ' 
        ColumnHeader18.Text = "idCotejo"
        ColumnHeader18.Width = 0
        ' 
        ' ColumnHeader19
        ' 
        ColumnHeader19.Text = "TipoOperacion"
        ColumnHeader19.Width = 0
        ' 
        ' ColumnHeader20
        ' 
        ColumnHeader20.Text = "CP"
        ColumnHeader20.Width = 0
        ' 
        ' ColumnHeader21
        ' 
        ColumnHeader21.Text = "Domicilio"
        ColumnHeader21.Width = 0
        ' 
        ' ColumnHeader22
        ' 
        ColumnHeader22.Text = "poblacion"
        ColumnHeader22.Width = 0
        ' 
        ' ColumnHeader23
        ' 
        ColumnHeader23.Text = "provincia"
        ColumnHeader23.Width = 0
        ' 
        ' ColumnHeader24
        ' 
        ColumnHeader24.Text = "telefono"
        ColumnHeader24.Width = 0
        ' 
        ' ColumnHeader25
        ' 
        ColumnHeader25.Text = "idOrigen"
        ColumnHeader25.Width = 0
        ' 
        ' ColumnHeader26
        ' 
        ColumnHeader26.Text = "idCliente"
        ColumnHeader26.Width = 0
        ' 
        ' ColumnHeader27
        ' 
        ColumnHeader27.Text = "subcuentaCliente"
        ColumnHeader27.Width = 0
        ' 
        ' ColumnHeader28
        ' 
        ColumnHeader28.Text = "SII"
        ColumnHeader28.TextAlign = HorizontalAlignment.Center
        ColumnHeader28.Width = 0
        ' 
        ' ColumnHeader29
        ' 
        ColumnHeader29.Text = "Error sii"
        ColumnHeader29.Width = 0
        ' 
        ' ColumnHeader30
        ' 
        ColumnHeader30.Text = "CuentaBi"
        ColumnHeader30.Width = 0
        ' 
        ' cmsListado
        ' 
        cmsListado.Items.AddRange(New ToolStripItem() {VerDocumentoToolStripMenuItem, CambiarDeActividadToolStripMenuItem, SaldarPor570CajaToolStripMenuItem, DescargarDocumentosToolStripMenuItem})
        cmsListado.Name = "cmsListado"
        cmsListado.Size = New Size(234, 92)
        ' 
        ' VerDocumentoToolStripMenuItem
        ' 
        VerDocumentoToolStripMenuItem.Name = "VerDocumentoToolStripMenuItem"
        VerDocumentoToolStripMenuItem.Size = New Size(233, 22)
        VerDocumentoToolStripMenuItem.Text = "Ver documento"
        ' 
        ' CambiarDeActividadToolStripMenuItem
        ' 
        CambiarDeActividadToolStripMenuItem.Name = "CambiarDeActividadToolStripMenuItem"
        CambiarDeActividadToolStripMenuItem.Size = New Size(233, 22)
        CambiarDeActividadToolStripMenuItem.Text = "Cambiar de actividad"
        ' 
        ' SaldarPor570CajaToolStripMenuItem
        ' 
        SaldarPor570CajaToolStripMenuItem.Name = "SaldarPor570CajaToolStripMenuItem"
        SaldarPor570CajaToolStripMenuItem.Size = New Size(233, 22)
        SaldarPor570CajaToolStripMenuItem.Text = "Saldar por  (570) CAJA, EUROS"
        ' 
        ' DescargarDocumentosToolStripMenuItem
        ' 
        DescargarDocumentosToolStripMenuItem.Name = "DescargarDocumentosToolStripMenuItem"
        DescargarDocumentosToolStripMenuItem.Size = New Size(233, 22)
        DescargarDocumentosToolStripMenuItem.Text = "Descargar documentos"
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lbTiempoBusqueda)
        GroupBox1.Controls.Add(txtMes)
        GroupBox1.Controls.Add(Label4)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtDesdeFecha)
        GroupBox1.Controls.Add(lbDesdeEjercicio)
        GroupBox1.Controls.Add(txtHastaFecha)
        GroupBox1.Controls.Add(lbHastaEjercicio)
        GroupBox1.Controls.Add(txtBuscar)
        GroupBox1.Location = New Point(0, -5)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(1355, 41)
        GroupBox1.TabIndex = 63
        GroupBox1.TabStop = False
        ' 
        ' lbTiempoBusqueda
        ' 
        lbTiempoBusqueda.BorderStyle = BorderStyle.FixedSingle
        lbTiempoBusqueda.Location = New Point(758, 12)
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
        txtMes.Location = New Point(947, 14)
        txtMes.Name = "txtMes"
        txtMes.Size = New Size(126, 21)
        txtMes.TabIndex = 87
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(912, 17)
        Label4.Name = "Label4"
        Label4.Size = New Size(30, 13)
        Label4.TabIndex = 86
        Label4.Text = "Mes:"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(1094, 17)
        Label2.Name = "Label2"
        Label2.Size = New Size(41, 13)
        Label2.TabIndex = 6
        Label2.Text = "Desde:"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(1238, 17)
        Label3.Name = "Label3"
        Label3.Size = New Size(36, 13)
        Label3.TabIndex = 6
        Label3.Text = "hasta:"
        ' 
        ' txtDesdeFecha
        ' 
        txtDesdeFecha.Location = New Point(1133, 14)
        txtDesdeFecha.Name = "txtDesdeFecha"
        txtDesdeFecha.Size = New Size(35, 20)
        txtDesdeFecha.TabIndex = 5
        txtDesdeFecha.Text = "01/01"
        ' 
        ' lbDesdeEjercicio
        ' 
        lbDesdeEjercicio.AutoSize = True
        lbDesdeEjercicio.Location = New Point(1166, 17)
        lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        lbDesdeEjercicio.Size = New Size(0, 13)
        lbDesdeEjercicio.TabIndex = 4
        ' 
        ' txtHastaFecha
        ' 
        txtHastaFecha.Location = New Point(1277, 14)
        txtHastaFecha.Name = "txtHastaFecha"
        txtHastaFecha.Size = New Size(35, 20)
        txtHastaFecha.TabIndex = 5
        txtHastaFecha.Text = "31/12"
        ' 
        ' lbHastaEjercicio
        ' 
        lbHastaEjercicio.AutoSize = True
        lbHastaEjercicio.Location = New Point(1310, 17)
        lbHastaEjercicio.Name = "lbHastaEjercicio"
        lbHastaEjercicio.Size = New Size(0, 13)
        lbHastaEjercicio.TabIndex = 4
        ' 
        ' txtBuscar
        ' 
        txtBuscar.Location = New Point(9, 14)
        txtBuscar.Name = "txtBuscar"
        txtBuscar.Size = New Size(876, 20)
        txtBuscar.TabIndex = 2
        ' 
        ' tmBusqueda
        ' 
        tmBusqueda.Interval = 500
        ' 
        ' txtTotalBases
        ' 
        txtTotalBases.BackColor = Color.White
        txtTotalBases.Location = New Point(618, 551)
        txtTotalBases.Name = "txtTotalBases"
        txtTotalBases.Size = New Size(89, 18)
        txtTotalBases.TabIndex = 65
        txtTotalBases.Text = "0"
        txtTotalBases.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalIvas
        ' 
        txtTotalIvas.BackColor = Color.White
        txtTotalIvas.Location = New Point(758, 551)
        txtTotalIvas.Name = "txtTotalIvas"
        txtTotalIvas.Size = New Size(79, 18)
        txtTotalIvas.TabIndex = 66
        txtTotalIvas.Text = "0"
        txtTotalIvas.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalRecargos
        ' 
        txtTotalRecargos.BackColor = Color.White
        txtTotalRecargos.Location = New Point(889, 551)
        txtTotalRecargos.Name = "txtTotalRecargos"
        txtTotalRecargos.Size = New Size(79, 18)
        txtTotalRecargos.TabIndex = 67
        txtTotalRecargos.Text = "0"
        txtTotalRecargos.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalretenciones
        ' 
        txtTotalretenciones.BackColor = Color.White
        txtTotalretenciones.Location = New Point(1019, 551)
        txtTotalretenciones.Name = "txtTotalretenciones"
        txtTotalretenciones.Size = New Size(78, 18)
        txtTotalretenciones.TabIndex = 68
        txtTotalretenciones.Text = "0"
        txtTotalretenciones.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtTotalTotales
        ' 
        txtTotalTotales.BackColor = Color.White
        txtTotalTotales.Location = New Point(1098, 551)
        txtTotalTotales.Name = "txtTotalTotales"
        txtTotalTotales.Size = New Size(90, 18)
        txtTotalTotales.TabIndex = 69
        txtTotalTotales.Text = "0"
        txtTotalTotales.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' lbMensajeLv
        ' 
        lbMensajeLv.AutoSize = True
        lbMensajeLv.BackColor = Color.FromArgb(CByte(255), CByte(255), CByte(192))
        lbMensajeLv.Location = New Point(66, 507)
        lbMensajeLv.Name = "lbMensajeLv"
        lbMensajeLv.Size = New Size(47, 13)
        lbMensajeLv.TabIndex = 70
        lbMensajeLv.Text = "Mensaje"
        lbMensajeLv.Visible = False
        ' 
        ' lbRegistros
        ' 
        lbRegistros.Location = New Point(12, 554)
        lbRegistros.Name = "lbRegistros"
        lbRegistros.Size = New Size(189, 15)
        lbRegistros.TabIndex = 78
        ' 
        ' frmLibroFacturasEmitidas
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(1355, 578)
        Controls.Add(lbRegistros)
        Controls.Add(lbMensajeLv)
        Controls.Add(txtTotalBases)
        Controls.Add(txtTotalIvas)
        Controls.Add(txtTotalRecargos)
        Controls.Add(txtTotalretenciones)
        Controls.Add(txtTotalTotales)
        Controls.Add(lvListado)
        Controls.Add(GroupBox1)
        FormBorderStyle = FormBorderStyle.None
        Name = "frmLibroFacturasEmitidas"
        Text = "frmLibroFacturasEmitidas"
        cmsListado.ResumeLayout(False)
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()

    End Sub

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
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDesdeFecha As TextBox
    Friend WithEvents lbDesdeEjercicio As Label
    Friend WithEvents txtHastaFecha As TextBox
    Friend WithEvents lbHastaEjercicio As Label
    Friend WithEvents txtBuscar As TextBox
    Friend WithEvents tmBusqueda As Timer
    Friend WithEvents txtTotalBases As Label
    Friend WithEvents txtTotalIvas As Label
    Friend WithEvents txtTotalRecargos As Label
    Friend WithEvents txtTotalretenciones As Label
    Friend WithEvents txtTotalTotales As Label
    Friend WithEvents ColumnHeader13 As ColumnHeader
    Friend WithEvents ColumnHeader14 As ColumnHeader
    Friend WithEvents ColumnHeader15 As ColumnHeader
    Friend WithEvents ColumnHeader16 As ColumnHeader
    Friend WithEvents ColumnHeader17 As ColumnHeader
    Friend WithEvents cmsListado As ContextMenuStrip
    Friend WithEvents CambiarDeActividadToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ColumnHeader18 As ColumnHeader
    Friend WithEvents SaldarPor570CajaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ColumnHeader19 As ColumnHeader
    Friend WithEvents ColumnHeader20 As ColumnHeader
    Friend WithEvents ColumnHeader21 As ColumnHeader
    Friend WithEvents ColumnHeader22 As ColumnHeader
    Friend WithEvents ColumnHeader23 As ColumnHeader
    Friend WithEvents ColumnHeader24 As ColumnHeader
    Friend WithEvents ColumnHeader25 As ColumnHeader
    Friend WithEvents VerDocumentoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ColumnHeader26 As ColumnHeader
    Friend WithEvents ColumnHeader27 As ColumnHeader
    Friend WithEvents ColumnHeader28 As ColumnHeader
    Friend WithEvents ColumnHeader29 As ColumnHeader
    Friend WithEvents lbMensajeLv As Label
    Friend WithEvents lbRegistros As Label
    Friend WithEvents ColumnHeader30 As ColumnHeader
    Friend WithEvents DescargarDocumentosToolStripMenuItem As ToolStripMenuItem
End Class
