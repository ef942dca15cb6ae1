<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLibroFacturasRecibidas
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
        Me.components = New System.ComponentModel.Container()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader25 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader26 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader28 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsListado = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VerDocumentoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambiarDeActividadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaldarPor570CAJAEUROSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncluirEnSIIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcluirEnSiiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QutarCotejoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DescargarDocumentosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtMes = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDesdeFecha = New System.Windows.Forms.TextBox()
        Me.lbDesdeEjercicio = New System.Windows.Forms.Label()
        Me.txtHastaFecha = New System.Windows.Forms.TextBox()
        Me.lbHastaEjercicio = New System.Windows.Forms.Label()
        Me.txtBuscar = New System.Windows.Forms.TextBox()
        Me.tmBusqueda = New System.Windows.Forms.Timer(Me.components)
        Me.txtTotalBases = New System.Windows.Forms.Label()
        Me.txtTotalIvas = New System.Windows.Forms.Label()
        Me.txtTotalRecargos = New System.Windows.Forms.Label()
        Me.txtTotalretenciones = New System.Windows.Forms.Label()
        Me.txtTotalTotales = New System.Windows.Forms.Label()
        Me.lbMensajeLv = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lbRegistros = New System.Windows.Forms.Label()
        Me.cmsListado.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader14, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader25, Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader26, Me.ColumnHeader27, Me.ColumnHeader28, Me.ColumnHeader29})
        Me.lvListado.ContextMenuStrip = Me.cmsListado
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(0, 44)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(1353, 502)
        Me.lvListado.TabIndex = 66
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
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Concepto"
        Me.ColumnHeader14.Width = 240
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Proveedor/Acreedor"
        Me.ColumnHeader4.Width = 240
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
        Me.ColumnHeader9.Width = 80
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
        Me.ColumnHeader11.Width = 80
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
        Me.ColumnHeader13.Width = 100
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "cif"
        Me.ColumnHeader15.Width = 0
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "proveedor"
        Me.ColumnHeader16.Width = 0
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "PDF"
        Me.ColumnHeader17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader17.Width = 35
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "idcontejo"
        Me.ColumnHeader18.Width = 0
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "codigo"
        Me.ColumnHeader19.Width = 0
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "cp"
        Me.ColumnHeader20.Width = 0
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Domicilio"
        Me.ColumnHeader25.Width = 0
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "poblacion"
        Me.ColumnHeader21.Width = 0
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "provincia"
        Me.ColumnHeader22.Width = 0
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "telefono"
        Me.ColumnHeader23.Width = 0
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "subcuentaProveedor"
        Me.ColumnHeader24.Width = 0
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "idProveedor"
        Me.ColumnHeader26.Width = 0
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "SII"
        Me.ColumnHeader27.Width = 0
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "errorSii"
        Me.ColumnHeader28.Width = 0
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "cuentaBi"
        Me.ColumnHeader29.Width = 0
        '
        'cmsListado
        '
        Me.cmsListado.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerDocumentoToolStripMenuItem, Me.CambiarDeActividadToolStripMenuItem, Me.SaldarPor570CAJAEUROSToolStripMenuItem, Me.IncluirEnSIIToolStripMenuItem, Me.ExcluirEnSiiToolStripMenuItem, Me.QutarCotejoToolStripMenuItem, Me.DescargarDocumentosToolStripMenuItem})
        Me.cmsListado.Name = "cmsListado"
        Me.cmsListado.Size = New System.Drawing.Size(234, 158)
        '
        'VerDocumentoToolStripMenuItem
        '
        Me.VerDocumentoToolStripMenuItem.Name = "VerDocumentoToolStripMenuItem"
        Me.VerDocumentoToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.VerDocumentoToolStripMenuItem.Text = "Ver documento"
        '
        'CambiarDeActividadToolStripMenuItem
        '
        Me.CambiarDeActividadToolStripMenuItem.Name = "CambiarDeActividadToolStripMenuItem"
        Me.CambiarDeActividadToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.CambiarDeActividadToolStripMenuItem.Text = "Cambiar de actividad"
        '
        'SaldarPor570CAJAEUROSToolStripMenuItem
        '
        Me.SaldarPor570CAJAEUROSToolStripMenuItem.Name = "SaldarPor570CAJAEUROSToolStripMenuItem"
        Me.SaldarPor570CAJAEUROSToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.SaldarPor570CAJAEUROSToolStripMenuItem.Text = "Saldar por  (570) CAJA, EUROS"
        '
        'IncluirEnSIIToolStripMenuItem
        '
        Me.IncluirEnSIIToolStripMenuItem.Name = "IncluirEnSIIToolStripMenuItem"
        Me.IncluirEnSIIToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.IncluirEnSIIToolStripMenuItem.Text = "Incluir en SII"
        '
        'ExcluirEnSiiToolStripMenuItem
        '
        Me.ExcluirEnSiiToolStripMenuItem.Name = "ExcluirEnSiiToolStripMenuItem"
        Me.ExcluirEnSiiToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.ExcluirEnSiiToolStripMenuItem.Text = "Excluir en Sii"
        '
        'QutarCotejoToolStripMenuItem
        '
        Me.QutarCotejoToolStripMenuItem.Name = "QutarCotejoToolStripMenuItem"
        Me.QutarCotejoToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.QutarCotejoToolStripMenuItem.Text = "Quitar cotejo"
        '
        'DescargarDocumentosToolStripMenuItem
        '
        Me.DescargarDocumentosToolStripMenuItem.Name = "DescargarDocumentosToolStripMenuItem"
        Me.DescargarDocumentosToolStripMenuItem.Size = New System.Drawing.Size(233, 22)
        Me.DescargarDocumentosToolStripMenuItem.Text = "Descargar documentos"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtMes)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtDesdeFecha)
        Me.GroupBox1.Controls.Add(Me.lbDesdeEjercicio)
        Me.GroupBox1.Controls.Add(Me.txtHastaFecha)
        Me.GroupBox1.Controls.Add(Me.lbHastaEjercicio)
        Me.GroupBox1.Controls.Add(Me.txtBuscar)
        Me.GroupBox1.Location = New System.Drawing.Point(2, -4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1352, 42)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        '
        'txtMes
        '
        Me.txtMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtMes.FormattingEnabled = True
        Me.txtMes.Items.AddRange(New Object() {"", "Enero", "Febrero", "Marzo", "1º Trimestre", "Abril", "Mayo", "Junio", "2º Trimestre", "Julio", "Agosto", "Septiembre", "3º Trimestre", "Octubre", "Noviembre", "Diciembre", "4º Trimestre"})
        Me.txtMes.Location = New System.Drawing.Point(949, 14)
        Me.txtMes.Name = "txtMes"
        Me.txtMes.Size = New System.Drawing.Size(126, 21)
        Me.txtMes.TabIndex = 87
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(914, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Mes:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1091, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Desde:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1235, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "hasta:"
        '
        'txtDesdeFecha
        '
        Me.txtDesdeFecha.Location = New System.Drawing.Point(1130, 14)
        Me.txtDesdeFecha.Name = "txtDesdeFecha"
        Me.txtDesdeFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtDesdeFecha.TabIndex = 5
        Me.txtDesdeFecha.Text = "01/01"
        '
        'lbDesdeEjercicio
        '
        Me.lbDesdeEjercicio.AutoSize = True
        Me.lbDesdeEjercicio.Location = New System.Drawing.Point(1163, 17)
        Me.lbDesdeEjercicio.Name = "lbDesdeEjercicio"
        Me.lbDesdeEjercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbDesdeEjercicio.TabIndex = 4
        '
        'txtHastaFecha
        '
        Me.txtHastaFecha.Location = New System.Drawing.Point(1274, 14)
        Me.txtHastaFecha.Name = "txtHastaFecha"
        Me.txtHastaFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtHastaFecha.TabIndex = 5
        Me.txtHastaFecha.Text = "31/12"
        '
        'lbHastaEjercicio
        '
        Me.lbHastaEjercicio.AutoSize = True
        Me.lbHastaEjercicio.Location = New System.Drawing.Point(1307, 17)
        Me.lbHastaEjercicio.Name = "lbHastaEjercicio"
        Me.lbHastaEjercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbHastaEjercicio.TabIndex = 4
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(11, 14)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(882, 20)
        Me.txtBuscar.TabIndex = 2
        '
        'tmBusqueda
        '
        Me.tmBusqueda.Interval = 500
        '
        'txtTotalBases
        '
        Me.txtTotalBases.BackColor = System.Drawing.Color.White
        Me.txtTotalBases.Location = New System.Drawing.Point(620, 549)
        Me.txtTotalBases.Name = "txtTotalBases"
        Me.txtTotalBases.Size = New System.Drawing.Size(89, 18)
        Me.txtTotalBases.TabIndex = 70
        Me.txtTotalBases.Text = "0"
        Me.txtTotalBases.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalIvas
        '
        Me.txtTotalIvas.BackColor = System.Drawing.Color.White
        Me.txtTotalIvas.Location = New System.Drawing.Point(761, 549)
        Me.txtTotalIvas.Name = "txtTotalIvas"
        Me.txtTotalIvas.Size = New System.Drawing.Size(79, 18)
        Me.txtTotalIvas.TabIndex = 71
        Me.txtTotalIvas.Text = "0"
        Me.txtTotalIvas.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalRecargos
        '
        Me.txtTotalRecargos.BackColor = System.Drawing.Color.White
        Me.txtTotalRecargos.Location = New System.Drawing.Point(890, 549)
        Me.txtTotalRecargos.Name = "txtTotalRecargos"
        Me.txtTotalRecargos.Size = New System.Drawing.Size(79, 18)
        Me.txtTotalRecargos.TabIndex = 72
        Me.txtTotalRecargos.Text = "0"
        Me.txtTotalRecargos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalretenciones
        '
        Me.txtTotalretenciones.BackColor = System.Drawing.Color.White
        Me.txtTotalretenciones.Location = New System.Drawing.Point(1025, 549)
        Me.txtTotalretenciones.Name = "txtTotalretenciones"
        Me.txtTotalretenciones.Size = New System.Drawing.Size(78, 18)
        Me.txtTotalretenciones.TabIndex = 73
        Me.txtTotalretenciones.Text = "0"
        Me.txtTotalretenciones.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTotalTotales
        '
        Me.txtTotalTotales.BackColor = System.Drawing.Color.White
        Me.txtTotalTotales.Location = New System.Drawing.Point(1102, 549)
        Me.txtTotalTotales.Name = "txtTotalTotales"
        Me.txtTotalTotales.Size = New System.Drawing.Size(90, 18)
        Me.txtTotalTotales.TabIndex = 74
        Me.txtTotalTotales.Text = "0"
        Me.txtTotalTotales.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbMensajeLv
        '
        Me.lbMensajeLv.AutoSize = True
        Me.lbMensajeLv.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbMensajeLv.Location = New System.Drawing.Point(24, 507)
        Me.lbMensajeLv.Name = "lbMensajeLv"
        Me.lbMensajeLv.Size = New System.Drawing.Size(47, 13)
        Me.lbMensajeLv.TabIndex = 75
        Me.lbMensajeLv.Text = "Mensaje"
        Me.lbMensajeLv.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(345, 552)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 76
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'lbRegistros
        '
        Me.lbRegistros.Location = New System.Drawing.Point(10, 552)
        Me.lbRegistros.Name = "lbRegistros"
        Me.lbRegistros.Size = New System.Drawing.Size(189, 15)
        Me.lbRegistros.TabIndex = 77
        '
        'frmLibroFacturasRecibidas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1355, 578)
        Me.Controls.Add(Me.lbRegistros)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lbMensajeLv)
        Me.Controls.Add(Me.txtTotalBases)
        Me.Controls.Add(Me.txtTotalIvas)
        Me.Controls.Add(Me.txtTotalRecargos)
        Me.Controls.Add(Me.txtTotalretenciones)
        Me.Controls.Add(Me.txtTotalTotales)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmLibroFacturasRecibidas"
        Me.Text = "frmListadoFacturasRecibidas"
        Me.cmsListado.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
    Friend WithEvents txtMes As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDesdeFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbDesdeEjercicio As System.Windows.Forms.Label
    Friend WithEvents txtHastaFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbHastaEjercicio As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents tmBusqueda As System.Windows.Forms.Timer
    Friend WithEvents txtTotalBases As System.Windows.Forms.Label
    Friend WithEvents txtTotalIvas As System.Windows.Forms.Label
    Friend WithEvents txtTotalRecargos As System.Windows.Forms.Label
    Friend WithEvents txtTotalretenciones As System.Windows.Forms.Label
    Friend WithEvents txtTotalTotales As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmsListado As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CambiarDeActividadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerDocumentoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaldarPor570CAJAEUROSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbMensajeLv As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader28 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents IncluirEnSIIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcluirEnSiiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbRegistros As System.Windows.Forms.Label
    Friend WithEvents QutarCotejoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader29 As System.Windows.Forms.ColumnHeader
    Friend WithEvents DescargarDocumentosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
