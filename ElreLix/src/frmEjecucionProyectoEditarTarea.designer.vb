<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEjecucionProyectoEditarTarea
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
        Me.components = New System.ComponentModel.Container()
        Me.lbIdProyecto = New System.Windows.Forms.Label()
        Me.lbid = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtTotalCosteExternos = New System.Windows.Forms.TextBox()
        Me.txtTotalCosteMObra = New System.Windows.Forms.TextBox()
        Me.txtTotalCosteMateriales = New System.Windows.Forms.TextBox()
        Me.txtTotalCostes = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.udDuracion = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFechaFin = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpManoObra = New System.Windows.Forms.TabPage()
        Me.pnManoObra = New System.Windows.Forms.GroupBox()
        Me.btnBuscarTrajador = New System.Windows.Forms.Button()
        Me.lbFilaTrabajador = New System.Windows.Forms.Label()
        Me.lbidTrabajdor = New System.Windows.Forms.Label()
        Me.btnCancelarTrabajdor = New System.Windows.Forms.Button()
        Me.btnAceptarTrabajdor = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTotalTrabajador = New System.Windows.Forms.TextBox()
        Me.txtPrecioTrabajador = New System.Windows.Forms.TextBox()
        Me.txtUdsTrabajador = New System.Windows.Forms.TextBox()
        Me.txtNombreTrabajador = New System.Windows.Forms.TextBox()
        Me.btnEliminarTrabajador = New System.Windows.Forms.Button()
        Me.btnModificarTrabajador = New System.Windows.Forms.Button()
        Me.btnAñadirTrabajador = New System.Windows.Forms.Button()
        Me.lvManoObra = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader()
        Me.tpEsternos = New System.Windows.Forms.TabPage()
        Me.pnExterno = New System.Windows.Forms.GroupBox()
        Me.txtTipoExterno = New System.Windows.Forms.ComboBox()
        Me.lbFilaExterno = New System.Windows.Forms.Label()
        Me.btnCancelarExterno = New System.Windows.Forms.Button()
        Me.btnAceptarExterno = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtTotalExterno = New System.Windows.Forms.TextBox()
        Me.txtPrecioExterno = New System.Windows.Forms.TextBox()
        Me.txtUdExterno = New System.Windows.Forms.TextBox()
        Me.txtReferenciaExterno = New System.Windows.Forms.TextBox()
        Me.btnEliminarExterno = New System.Windows.Forms.Button()
        Me.btnModificarExterno = New System.Windows.Forms.Button()
        Me.btnAñadirExterno = New System.Windows.Forms.Button()
        Me.lvExterno = New System.Windows.Forms.ListView()
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader()
        Me.tpMateriales = New System.Windows.Forms.TabPage()
        Me.pnMaterial = New System.Windows.Forms.GroupBox()
        Me.txtReferenciaMaterial = New System.Windows.Forms.TextBox()
        Me.btnBucarMaterial = New System.Windows.Forms.Button()
        Me.lbIdMaterial = New System.Windows.Forms.Label()
        Me.lbFilaMaterial = New System.Windows.Forms.Label()
        Me.btnCancelarMaterial = New System.Windows.Forms.Button()
        Me.btnAceptarMaterial = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtTotalMaterial = New System.Windows.Forms.TextBox()
        Me.txtPrecioMaterial = New System.Windows.Forms.TextBox()
        Me.txtUdsMaterial = New System.Windows.Forms.TextBox()
        Me.txtConceptoMaterial = New System.Windows.Forms.TextBox()
        Me.btnEliminarMaterial = New System.Windows.Forms.Button()
        Me.btnModificarMaterial = New System.Windows.Forms.Button()
        Me.btnAñadirMaterial = New System.Windows.Forms.Button()
        Me.lvMaterial = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader()
        Me.tpNotas = New System.Windows.Forms.TabPage()
        Me.txtNotas = New System.Windows.Forms.TextBox()
        Me.txtDescripcion = New System.Windows.Forms.TextBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.txtFechaIncio = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tm = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.udDuracion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tpManoObra.SuspendLayout()
        Me.pnManoObra.SuspendLayout()
        Me.tpEsternos.SuspendLayout()
        Me.pnExterno.SuspendLayout()
        Me.tpMateriales.SuspendLayout()
        Me.pnMaterial.SuspendLayout()
        Me.tpNotas.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbIdProyecto
        '
        Me.lbIdProyecto.Location = New System.Drawing.Point(51, 10)
        Me.lbIdProyecto.Name = "lbIdProyecto"
        Me.lbIdProyecto.Size = New System.Drawing.Size(46, 14)
        Me.lbIdProyecto.TabIndex = 127
        Me.lbIdProyecto.Visible = False
        '
        'lbid
        '
        Me.lbid.Location = New System.Drawing.Point(103, 10)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(46, 14)
        Me.lbid.TabIndex = 126
        Me.lbid.Visible = False
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Fuchsia
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(12, 9)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(840, 16)
        Me.Label21.TabIndex = 125
        Me.Label21.Text = "Ejecucion tarea"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Blue
        Me.Panel2.Location = New System.Drawing.Point(12, 112)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(840, 2)
        Me.Panel2.TabIndex = 120
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(829, 468)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptar.TabIndex = 123
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.txtTotalCosteExternos)
        Me.GroupBox1.Controls.Add(Me.txtTotalCosteMObra)
        Me.GroupBox1.Controls.Add(Me.txtTotalCosteMateriales)
        Me.GroupBox1.Controls.Add(Me.txtTotalCostes)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 425)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(840, 60)
        Me.GroupBox1.TabIndex = 124
        Me.GroupBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(371, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(418, 2)
        Me.Panel1.TabIndex = 2
        '
        'txtTotalCosteExternos
        '
        Me.txtTotalCosteExternos.Location = New System.Drawing.Point(477, 34)
        Me.txtTotalCosteExternos.Name = "txtTotalCosteExternos"
        Me.txtTotalCosteExternos.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCosteExternos.TabIndex = 1
        Me.txtTotalCosteExternos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalCosteMObra
        '
        Me.txtTotalCosteMObra.Location = New System.Drawing.Point(371, 34)
        Me.txtTotalCosteMObra.Name = "txtTotalCosteMObra"
        Me.txtTotalCosteMObra.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCosteMObra.TabIndex = 1
        Me.txtTotalCosteMObra.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalCosteMateriales
        '
        Me.txtTotalCosteMateriales.Location = New System.Drawing.Point(583, 34)
        Me.txtTotalCosteMateriales.Name = "txtTotalCosteMateriales"
        Me.txtTotalCosteMateriales.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCosteMateriales.TabIndex = 1
        Me.txtTotalCosteMateriales.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalCostes
        '
        Me.txtTotalCostes.Location = New System.Drawing.Point(689, 34)
        Me.txtTotalCostes.Name = "txtTotalCostes"
        Me.txtTotalCostes.Size = New System.Drawing.Size(100, 20)
        Me.txtTotalCostes.TabIndex = 1
        Me.txtTotalCostes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(724, 11)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 13)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Total costes"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(501, 10)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(78, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Coste Externos"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(598, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Coste Materiales"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(396, 10)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Coste M. Obra"
        '
        'udDuracion
        '
        Me.udDuracion.Location = New System.Drawing.Point(801, 86)
        Me.udDuracion.Name = "udDuracion"
        Me.udDuracion.Size = New System.Drawing.Size(44, 20)
        Me.udDuracion.TabIndex = 121
        Me.udDuracion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(742, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 115
        Me.Label2.Text = "Duración:"
        '
        'txtFechaFin
        '
        Me.txtFechaFin.Location = New System.Drawing.Point(773, 60)
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Size = New System.Drawing.Size(72, 20)
        Me.txtFechaFin.TabIndex = 119
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(743, 63)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 13)
        Me.Label12.TabIndex = 113
        Me.Label12.Text = "Fin:"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpManoObra)
        Me.TabControl1.Controls.Add(Me.tpEsternos)
        Me.TabControl1.Controls.Add(Me.tpMateriales)
        Me.TabControl1.Controls.Add(Me.tpNotas)
        Me.TabControl1.Location = New System.Drawing.Point(12, 119)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(844, 307)
        Me.TabControl1.TabIndex = 122
        '
        'tpManoObra
        '
        Me.tpManoObra.BackColor = System.Drawing.Color.White
        Me.tpManoObra.Controls.Add(Me.pnManoObra)
        Me.tpManoObra.Controls.Add(Me.btnEliminarTrabajador)
        Me.tpManoObra.Controls.Add(Me.btnModificarTrabajador)
        Me.tpManoObra.Controls.Add(Me.btnAñadirTrabajador)
        Me.tpManoObra.Controls.Add(Me.lvManoObra)
        Me.tpManoObra.Location = New System.Drawing.Point(4, 22)
        Me.tpManoObra.Name = "tpManoObra"
        Me.tpManoObra.Padding = New System.Windows.Forms.Padding(3)
        Me.tpManoObra.Size = New System.Drawing.Size(836, 281)
        Me.tpManoObra.TabIndex = 0
        Me.tpManoObra.Text = "Mano de obra"
        '
        'pnManoObra
        '
        Me.pnManoObra.Controls.Add(Me.btnBuscarTrajador)
        Me.pnManoObra.Controls.Add(Me.lbFilaTrabajador)
        Me.pnManoObra.Controls.Add(Me.lbidTrabajdor)
        Me.pnManoObra.Controls.Add(Me.btnCancelarTrabajdor)
        Me.pnManoObra.Controls.Add(Me.btnAceptarTrabajdor)
        Me.pnManoObra.Controls.Add(Me.Label9)
        Me.pnManoObra.Controls.Add(Me.Label6)
        Me.pnManoObra.Controls.Add(Me.Label5)
        Me.pnManoObra.Controls.Add(Me.Label4)
        Me.pnManoObra.Controls.Add(Me.txtTotalTrabajador)
        Me.pnManoObra.Controls.Add(Me.txtPrecioTrabajador)
        Me.pnManoObra.Controls.Add(Me.txtUdsTrabajador)
        Me.pnManoObra.Controls.Add(Me.txtNombreTrabajador)
        Me.pnManoObra.Location = New System.Drawing.Point(2, 75)
        Me.pnManoObra.Name = "pnManoObra"
        Me.pnManoObra.Size = New System.Drawing.Size(834, 55)
        Me.pnManoObra.TabIndex = 21
        Me.pnManoObra.TabStop = False
        Me.pnManoObra.Visible = False
        '
        'btnBuscarTrajador
        '
        Me.btnBuscarTrajador.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarTrajador.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarTrajador.Location = New System.Drawing.Point(554, 29)
        Me.btnBuscarTrajador.Name = "btnBuscarTrajador"
        Me.btnBuscarTrajador.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarTrajador.TabIndex = 19
        Me.btnBuscarTrajador.UseVisualStyleBackColor = False
        '
        'lbFilaTrabajador
        '
        Me.lbFilaTrabajador.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFilaTrabajador.Location = New System.Drawing.Point(400, 11)
        Me.lbFilaTrabajador.Name = "lbFilaTrabajador"
        Me.lbFilaTrabajador.Size = New System.Drawing.Size(30, 13)
        Me.lbFilaTrabajador.TabIndex = 17
        Me.lbFilaTrabajador.Visible = False
        '
        'lbidTrabajdor
        '
        Me.lbidTrabajdor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidTrabajdor.Location = New System.Drawing.Point(328, 12)
        Me.lbidTrabajdor.Name = "lbidTrabajdor"
        Me.lbidTrabajdor.Size = New System.Drawing.Size(30, 13)
        Me.lbidTrabajdor.TabIndex = 17
        Me.lbidTrabajdor.Visible = False
        '
        'btnCancelarTrabajdor
        '
        Me.btnCancelarTrabajdor.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarTrabajdor.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarTrabajdor.Location = New System.Drawing.Point(805, 27)
        Me.btnCancelarTrabajdor.Name = "btnCancelarTrabajdor"
        Me.btnCancelarTrabajdor.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarTrabajdor.TabIndex = 16
        Me.btnCancelarTrabajdor.UseVisualStyleBackColor = False
        '
        'btnAceptarTrabajdor
        '
        Me.btnAceptarTrabajdor.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarTrabajdor.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptarTrabajdor.Location = New System.Drawing.Point(782, 27)
        Me.btnAceptarTrabajdor.Name = "btnAceptarTrabajdor"
        Me.btnAceptarTrabajdor.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarTrabajdor.TabIndex = 15
        Me.btnAceptarTrabajdor.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(698, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Total:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(623, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Precio/Hr:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(574, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Horas:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Trajador:"
        '
        'txtTotalTrabajador
        '
        Me.txtTotalTrabajador.Location = New System.Drawing.Point(701, 29)
        Me.txtTotalTrabajador.Name = "txtTotalTrabajador"
        Me.txtTotalTrabajador.ReadOnly = True
        Me.txtTotalTrabajador.Size = New System.Drawing.Size(77, 20)
        Me.txtTotalTrabajador.TabIndex = 12
        Me.txtTotalTrabajador.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioTrabajador
        '
        Me.txtPrecioTrabajador.Location = New System.Drawing.Point(626, 29)
        Me.txtPrecioTrabajador.Name = "txtPrecioTrabajador"
        Me.txtPrecioTrabajador.Size = New System.Drawing.Size(72, 20)
        Me.txtPrecioTrabajador.TabIndex = 9
        Me.txtPrecioTrabajador.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUdsTrabajador
        '
        Me.txtUdsTrabajador.Location = New System.Drawing.Point(575, 29)
        Me.txtUdsTrabajador.Name = "txtUdsTrabajador"
        Me.txtUdsTrabajador.Size = New System.Drawing.Size(49, 20)
        Me.txtUdsTrabajador.TabIndex = 8
        Me.txtUdsTrabajador.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNombreTrabajador
        '
        Me.txtNombreTrabajador.Location = New System.Drawing.Point(11, 29)
        Me.txtNombreTrabajador.Name = "txtNombreTrabajador"
        Me.txtNombreTrabajador.ReadOnly = True
        Me.txtNombreTrabajador.Size = New System.Drawing.Size(545, 20)
        Me.txtNombreTrabajador.TabIndex = 7
        '
        'btnEliminarTrabajador
        '
        Me.btnEliminarTrabajador.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarTrabajador.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarTrabajador.Location = New System.Drawing.Point(758, 4)
        Me.btnEliminarTrabajador.Name = "btnEliminarTrabajador"
        Me.btnEliminarTrabajador.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarTrabajador.TabIndex = 24
        Me.btnEliminarTrabajador.UseVisualStyleBackColor = False
        '
        'btnModificarTrabajador
        '
        Me.btnModificarTrabajador.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarTrabajador.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarTrabajador.Location = New System.Drawing.Point(783, 4)
        Me.btnModificarTrabajador.Name = "btnModificarTrabajador"
        Me.btnModificarTrabajador.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarTrabajador.TabIndex = 23
        Me.btnModificarTrabajador.UseVisualStyleBackColor = False
        '
        'btnAñadirTrabajador
        '
        Me.btnAñadirTrabajador.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirTrabajador.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirTrabajador.Location = New System.Drawing.Point(807, 4)
        Me.btnAñadirTrabajador.Name = "btnAñadirTrabajador"
        Me.btnAñadirTrabajador.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirTrabajador.TabIndex = 22
        Me.btnAñadirTrabajador.UseVisualStyleBackColor = False
        '
        'lvManoObra
        '
        Me.lvManoObra.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9})
        Me.lvManoObra.FullRowSelect = True
        Me.lvManoObra.GridLines = True
        Me.lvManoObra.HideSelection = False
        Me.lvManoObra.Location = New System.Drawing.Point(4, 31)
        Me.lvManoObra.Name = "lvManoObra"
        Me.lvManoObra.Size = New System.Drawing.Size(826, 237)
        Me.lvManoObra.TabIndex = 20
        Me.lvManoObra.UseCompatibleStateImageBehavior = False
        Me.lvManoObra.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "idTrabajador"
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Trabajador"
        Me.ColumnHeader6.Width = 570
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Uds."
        Me.ColumnHeader7.Width = 55
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Precio"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 75
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Total"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 80
        '
        'tpEsternos
        '
        Me.tpEsternos.BackColor = System.Drawing.Color.White
        Me.tpEsternos.Controls.Add(Me.pnExterno)
        Me.tpEsternos.Controls.Add(Me.btnEliminarExterno)
        Me.tpEsternos.Controls.Add(Me.btnModificarExterno)
        Me.tpEsternos.Controls.Add(Me.btnAñadirExterno)
        Me.tpEsternos.Controls.Add(Me.lvExterno)
        Me.tpEsternos.Location = New System.Drawing.Point(4, 22)
        Me.tpEsternos.Name = "tpEsternos"
        Me.tpEsternos.Padding = New System.Windows.Forms.Padding(3)
        Me.tpEsternos.Size = New System.Drawing.Size(836, 281)
        Me.tpEsternos.TabIndex = 3
        Me.tpEsternos.Text = "Externos"
        '
        'pnExterno
        '
        Me.pnExterno.Controls.Add(Me.txtTipoExterno)
        Me.pnExterno.Controls.Add(Me.lbFilaExterno)
        Me.pnExterno.Controls.Add(Me.btnCancelarExterno)
        Me.pnExterno.Controls.Add(Me.btnAceptarExterno)
        Me.pnExterno.Controls.Add(Me.Label17)
        Me.pnExterno.Controls.Add(Me.Label18)
        Me.pnExterno.Controls.Add(Me.Label19)
        Me.pnExterno.Controls.Add(Me.Label24)
        Me.pnExterno.Controls.Add(Me.Label20)
        Me.pnExterno.Controls.Add(Me.txtTotalExterno)
        Me.pnExterno.Controls.Add(Me.txtPrecioExterno)
        Me.pnExterno.Controls.Add(Me.txtUdExterno)
        Me.pnExterno.Controls.Add(Me.txtReferenciaExterno)
        Me.pnExterno.Location = New System.Drawing.Point(1, 91)
        Me.pnExterno.Name = "pnExterno"
        Me.pnExterno.Size = New System.Drawing.Size(835, 55)
        Me.pnExterno.TabIndex = 29
        Me.pnExterno.TabStop = False
        Me.pnExterno.Visible = False
        '
        'txtTipoExterno
        '
        Me.txtTipoExterno.FormattingEnabled = True
        Me.txtTipoExterno.Location = New System.Drawing.Point(6, 29)
        Me.txtTipoExterno.Name = "txtTipoExterno"
        Me.txtTipoExterno.Size = New System.Drawing.Size(143, 21)
        Me.txtTipoExterno.TabIndex = 18
        '
        'lbFilaExterno
        '
        Me.lbFilaExterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFilaExterno.Location = New System.Drawing.Point(516, 14)
        Me.lbFilaExterno.Name = "lbFilaExterno"
        Me.lbFilaExterno.Size = New System.Drawing.Size(30, 13)
        Me.lbFilaExterno.TabIndex = 17
        Me.lbFilaExterno.Visible = False
        '
        'btnCancelarExterno
        '
        Me.btnCancelarExterno.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarExterno.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarExterno.Location = New System.Drawing.Point(807, 27)
        Me.btnCancelarExterno.Name = "btnCancelarExterno"
        Me.btnCancelarExterno.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarExterno.TabIndex = 16
        Me.btnCancelarExterno.UseVisualStyleBackColor = False
        '
        'btnAceptarExterno
        '
        Me.btnAceptarExterno.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarExterno.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptarExterno.Location = New System.Drawing.Point(784, 27)
        Me.btnAceptarExterno.Name = "btnAceptarExterno"
        Me.btnAceptarExterno.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarExterno.TabIndex = 15
        Me.btnAceptarExterno.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(700, 13)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(34, 13)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "Total:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(625, 13)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 13)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "Precio:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(576, 13)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(24, 13)
        Me.Label19.TabIndex = 10
        Me.Label19.Text = "Ud:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, 13)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(31, 13)
        Me.Label24.TabIndex = 10
        Me.Label24.Text = "Tipo:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(152, 13)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(66, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Descripcion:"
        '
        'txtTotalExterno
        '
        Me.txtTotalExterno.Location = New System.Drawing.Point(703, 29)
        Me.txtTotalExterno.Name = "txtTotalExterno"
        Me.txtTotalExterno.ReadOnly = True
        Me.txtTotalExterno.Size = New System.Drawing.Size(77, 20)
        Me.txtTotalExterno.TabIndex = 12
        Me.txtTotalExterno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioExterno
        '
        Me.txtPrecioExterno.Location = New System.Drawing.Point(628, 29)
        Me.txtPrecioExterno.Name = "txtPrecioExterno"
        Me.txtPrecioExterno.Size = New System.Drawing.Size(72, 20)
        Me.txtPrecioExterno.TabIndex = 9
        Me.txtPrecioExterno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUdExterno
        '
        Me.txtUdExterno.Location = New System.Drawing.Point(577, 29)
        Me.txtUdExterno.Name = "txtUdExterno"
        Me.txtUdExterno.Size = New System.Drawing.Size(49, 20)
        Me.txtUdExterno.TabIndex = 8
        Me.txtUdExterno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReferenciaExterno
        '
        Me.txtReferenciaExterno.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtReferenciaExterno.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtReferenciaExterno.Location = New System.Drawing.Point(155, 29)
        Me.txtReferenciaExterno.Name = "txtReferenciaExterno"
        Me.txtReferenciaExterno.Size = New System.Drawing.Size(416, 20)
        Me.txtReferenciaExterno.TabIndex = 7
        '
        'btnEliminarExterno
        '
        Me.btnEliminarExterno.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarExterno.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarExterno.Location = New System.Drawing.Point(758, 4)
        Me.btnEliminarExterno.Name = "btnEliminarExterno"
        Me.btnEliminarExterno.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarExterno.TabIndex = 32
        Me.btnEliminarExterno.UseVisualStyleBackColor = False
        '
        'btnModificarExterno
        '
        Me.btnModificarExterno.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarExterno.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarExterno.Location = New System.Drawing.Point(783, 4)
        Me.btnModificarExterno.Name = "btnModificarExterno"
        Me.btnModificarExterno.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarExterno.TabIndex = 31
        Me.btnModificarExterno.UseVisualStyleBackColor = False
        '
        'btnAñadirExterno
        '
        Me.btnAñadirExterno.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirExterno.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirExterno.Location = New System.Drawing.Point(807, 4)
        Me.btnAñadirExterno.Name = "btnAñadirExterno"
        Me.btnAñadirExterno.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirExterno.TabIndex = 30
        Me.btnAñadirExterno.UseVisualStyleBackColor = False
        '
        'lvExterno
        '
        Me.lvExterno.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader11, Me.ColumnHeader17, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15})
        Me.lvExterno.FullRowSelect = True
        Me.lvExterno.GridLines = True
        Me.lvExterno.HideSelection = False
        Me.lvExterno.Location = New System.Drawing.Point(4, 31)
        Me.lvExterno.Name = "lvExterno"
        Me.lvExterno.Size = New System.Drawing.Size(826, 237)
        Me.lvExterno.TabIndex = 28
        Me.lvExterno.UseCompatibleStateImageBehavior = False
        Me.lvExterno.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "idTrabajador"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Tipo"
        Me.ColumnHeader17.Width = 140
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Referencia externo"
        Me.ColumnHeader12.Width = 430
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Uds."
        Me.ColumnHeader13.Width = 55
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Precio"
        Me.ColumnHeader14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader14.Width = 75
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Total"
        Me.ColumnHeader15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader15.Width = 80
        '
        'tpMateriales
        '
        Me.tpMateriales.BackColor = System.Drawing.Color.White
        Me.tpMateriales.Controls.Add(Me.pnMaterial)
        Me.tpMateriales.Controls.Add(Me.btnEliminarMaterial)
        Me.tpMateriales.Controls.Add(Me.btnModificarMaterial)
        Me.tpMateriales.Controls.Add(Me.btnAñadirMaterial)
        Me.tpMateriales.Controls.Add(Me.lvMaterial)
        Me.tpMateriales.Location = New System.Drawing.Point(4, 22)
        Me.tpMateriales.Name = "tpMateriales"
        Me.tpMateriales.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMateriales.Size = New System.Drawing.Size(836, 281)
        Me.tpMateriales.TabIndex = 1
        Me.tpMateriales.Text = "Materiales"
        '
        'pnMaterial
        '
        Me.pnMaterial.Controls.Add(Me.txtReferenciaMaterial)
        Me.pnMaterial.Controls.Add(Me.btnBucarMaterial)
        Me.pnMaterial.Controls.Add(Me.lbIdMaterial)
        Me.pnMaterial.Controls.Add(Me.lbFilaMaterial)
        Me.pnMaterial.Controls.Add(Me.btnCancelarMaterial)
        Me.pnMaterial.Controls.Add(Me.btnAceptarMaterial)
        Me.pnMaterial.Controls.Add(Me.Label7)
        Me.pnMaterial.Controls.Add(Me.Label8)
        Me.pnMaterial.Controls.Add(Me.Label10)
        Me.pnMaterial.Controls.Add(Me.Label13)
        Me.pnMaterial.Controls.Add(Me.Label11)
        Me.pnMaterial.Controls.Add(Me.txtTotalMaterial)
        Me.pnMaterial.Controls.Add(Me.txtPrecioMaterial)
        Me.pnMaterial.Controls.Add(Me.txtUdsMaterial)
        Me.pnMaterial.Controls.Add(Me.txtConceptoMaterial)
        Me.pnMaterial.Location = New System.Drawing.Point(1, 91)
        Me.pnMaterial.Name = "pnMaterial"
        Me.pnMaterial.Size = New System.Drawing.Size(835, 55)
        Me.pnMaterial.TabIndex = 23
        Me.pnMaterial.TabStop = False
        Me.pnMaterial.Visible = False
        '
        'txtReferenciaMaterial
        '
        Me.txtReferenciaMaterial.Location = New System.Drawing.Point(11, 29)
        Me.txtReferenciaMaterial.Name = "txtReferenciaMaterial"
        Me.txtReferenciaMaterial.Size = New System.Drawing.Size(88, 20)
        Me.txtReferenciaMaterial.TabIndex = 20
        '
        'btnBucarMaterial
        '
        Me.btnBucarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnBucarMaterial.Image = My.Resources.Resources.edit_find_51
        Me.btnBucarMaterial.Location = New System.Drawing.Point(556, 29)
        Me.btnBucarMaterial.Name = "btnBucarMaterial"
        Me.btnBucarMaterial.Size = New System.Drawing.Size(20, 20)
        Me.btnBucarMaterial.TabIndex = 19
        Me.btnBucarMaterial.UseVisualStyleBackColor = False
        '
        'lbIdMaterial
        '
        Me.lbIdMaterial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdMaterial.Location = New System.Drawing.Point(476, 13)
        Me.lbIdMaterial.Name = "lbIdMaterial"
        Me.lbIdMaterial.Size = New System.Drawing.Size(30, 13)
        Me.lbIdMaterial.TabIndex = 17
        Me.lbIdMaterial.Visible = False
        '
        'lbFilaMaterial
        '
        Me.lbFilaMaterial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbFilaMaterial.Location = New System.Drawing.Point(516, 14)
        Me.lbFilaMaterial.Name = "lbFilaMaterial"
        Me.lbFilaMaterial.Size = New System.Drawing.Size(30, 13)
        Me.lbFilaMaterial.TabIndex = 17
        Me.lbFilaMaterial.Visible = False
        '
        'btnCancelarMaterial
        '
        Me.btnCancelarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarMaterial.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarMaterial.Location = New System.Drawing.Point(807, 27)
        Me.btnCancelarMaterial.Name = "btnCancelarMaterial"
        Me.btnCancelarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarMaterial.TabIndex = 16
        Me.btnCancelarMaterial.UseVisualStyleBackColor = False
        '
        'btnAceptarMaterial
        '
        Me.btnAceptarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarMaterial.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptarMaterial.Location = New System.Drawing.Point(784, 27)
        Me.btnAceptarMaterial.Name = "btnAceptarMaterial"
        Me.btnAceptarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarMaterial.TabIndex = 15
        Me.btnAceptarMaterial.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(700, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Total:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(625, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Precio:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(576, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(24, 13)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Ud:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(106, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 13)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Material"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = "Ref."
        '
        'txtTotalMaterial
        '
        Me.txtTotalMaterial.Location = New System.Drawing.Point(703, 29)
        Me.txtTotalMaterial.Name = "txtTotalMaterial"
        Me.txtTotalMaterial.ReadOnly = True
        Me.txtTotalMaterial.Size = New System.Drawing.Size(77, 20)
        Me.txtTotalMaterial.TabIndex = 12
        Me.txtTotalMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioMaterial
        '
        Me.txtPrecioMaterial.Location = New System.Drawing.Point(628, 29)
        Me.txtPrecioMaterial.Name = "txtPrecioMaterial"
        Me.txtPrecioMaterial.Size = New System.Drawing.Size(72, 20)
        Me.txtPrecioMaterial.TabIndex = 9
        Me.txtPrecioMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUdsMaterial
        '
        Me.txtUdsMaterial.Location = New System.Drawing.Point(577, 29)
        Me.txtUdsMaterial.Name = "txtUdsMaterial"
        Me.txtUdsMaterial.Size = New System.Drawing.Size(49, 20)
        Me.txtUdsMaterial.TabIndex = 8
        Me.txtUdsMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConceptoMaterial
        '
        Me.txtConceptoMaterial.Location = New System.Drawing.Point(105, 29)
        Me.txtConceptoMaterial.Name = "txtConceptoMaterial"
        Me.txtConceptoMaterial.ReadOnly = True
        Me.txtConceptoMaterial.Size = New System.Drawing.Size(453, 20)
        Me.txtConceptoMaterial.TabIndex = 7
        '
        'btnEliminarMaterial
        '
        Me.btnEliminarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarMaterial.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarMaterial.Location = New System.Drawing.Point(758, 4)
        Me.btnEliminarMaterial.Name = "btnEliminarMaterial"
        Me.btnEliminarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarMaterial.TabIndex = 27
        Me.btnEliminarMaterial.UseVisualStyleBackColor = False
        '
        'btnModificarMaterial
        '
        Me.btnModificarMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarMaterial.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarMaterial.Location = New System.Drawing.Point(783, 4)
        Me.btnModificarMaterial.Name = "btnModificarMaterial"
        Me.btnModificarMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarMaterial.TabIndex = 26
        Me.btnModificarMaterial.UseVisualStyleBackColor = False
        '
        'btnAñadirMaterial
        '
        Me.btnAñadirMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirMaterial.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirMaterial.Location = New System.Drawing.Point(807, 4)
        Me.btnAñadirMaterial.Name = "btnAñadirMaterial"
        Me.btnAñadirMaterial.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirMaterial.TabIndex = 25
        Me.btnAñadirMaterial.UseVisualStyleBackColor = False
        '
        'lvMaterial
        '
        Me.lvMaterial.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader16, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader10})
        Me.lvMaterial.FullRowSelect = True
        Me.lvMaterial.GridLines = True
        Me.lvMaterial.HideSelection = False
        Me.lvMaterial.Location = New System.Drawing.Point(4, 31)
        Me.lvMaterial.Name = "lvMaterial"
        Me.lvMaterial.Size = New System.Drawing.Size(826, 237)
        Me.lvMaterial.TabIndex = 22
        Me.lvMaterial.UseCompatibleStateImageBehavior = False
        Me.lvMaterial.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "idMaterial"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Referencia"
        Me.ColumnHeader16.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Material"
        Me.ColumnHeader2.Width = 570
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Uds."
        Me.ColumnHeader3.Width = 55
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Precio"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 75
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Total"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 80
        '
        'tpNotas
        '
        Me.tpNotas.BackColor = System.Drawing.Color.White
        Me.tpNotas.Controls.Add(Me.txtNotas)
        Me.tpNotas.Location = New System.Drawing.Point(4, 22)
        Me.tpNotas.Name = "tpNotas"
        Me.tpNotas.Padding = New System.Windows.Forms.Padding(3)
        Me.tpNotas.Size = New System.Drawing.Size(836, 281)
        Me.tpNotas.TabIndex = 2
        Me.tpNotas.Text = "Notas"
        '
        'txtNotas
        '
        Me.txtNotas.Location = New System.Drawing.Point(6, 6)
        Me.txtNotas.Multiline = True
        Me.txtNotas.Name = "txtNotas"
        Me.txtNotas.Size = New System.Drawing.Size(824, 269)
        Me.txtNotas.TabIndex = 22
        '
        'txtDescripcion
        '
        Me.txtDescripcion.Location = New System.Drawing.Point(78, 56)
        Me.txtDescripcion.Multiline = True
        Me.txtDescripcion.Name = "txtDescripcion"
        Me.txtDescripcion.Size = New System.Drawing.Size(637, 50)
        Me.txtDescripcion.TabIndex = 118
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(78, 30)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(637, 20)
        Me.txtNombre.TabIndex = 117
        '
        'txtFechaIncio
        '
        Me.txtFechaIncio.Location = New System.Drawing.Point(773, 30)
        Me.txtFechaIncio.Name = "txtFechaIncio"
        Me.txtFechaIncio.Size = New System.Drawing.Size(72, 20)
        Me.txtFechaIncio.TabIndex = 116
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(9, 59)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 112
        Me.Label23.Text = "Descripción:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 114
        Me.Label1.Text = "Tarea:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(734, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 111
        Me.Label3.Text = "Incio:"
        '
        'tm
        '
        '
        'frmEjecucionProyectoEditarTarea
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(859, 496)
        Me.Controls.Add(Me.lbIdProyecto)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.udDuracion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFechaFin)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txtDescripcion)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.txtFechaIncio)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEjecucionProyectoEditarTarea"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ejecucion Proyecto Editar  Tarea"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.udDuracion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tpManoObra.ResumeLayout(False)
        Me.pnManoObra.ResumeLayout(False)
        Me.pnManoObra.PerformLayout()
        Me.tpEsternos.ResumeLayout(False)
        Me.pnExterno.ResumeLayout(False)
        Me.pnExterno.PerformLayout()
        Me.tpMateriales.ResumeLayout(False)
        Me.pnMaterial.ResumeLayout(False)
        Me.pnMaterial.PerformLayout()
        Me.tpNotas.ResumeLayout(False)
        Me.tpNotas.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbIdProyecto As Label
    Friend WithEvents lbid As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnAceptar As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtTotalCosteExternos As TextBox
    Friend WithEvents txtTotalCosteMObra As TextBox
    Friend WithEvents txtTotalCosteMateriales As TextBox
    Friend WithEvents txtTotalCostes As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents udDuracion As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFechaFin As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tpManoObra As TabPage
    Friend WithEvents pnManoObra As GroupBox
    Friend WithEvents btnBuscarTrajador As Button
    Friend WithEvents lbFilaTrabajador As Label
    Friend WithEvents lbidTrabajdor As Label
    Friend WithEvents btnCancelarTrabajdor As Button
    Friend WithEvents btnAceptarTrabajdor As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtTotalTrabajador As TextBox
    Friend WithEvents txtPrecioTrabajador As TextBox
    Friend WithEvents txtUdsTrabajador As TextBox
    Friend WithEvents txtNombreTrabajador As TextBox
    Friend WithEvents btnEliminarTrabajador As Button
    Friend WithEvents btnModificarTrabajador As Button
    Friend WithEvents btnAñadirTrabajador As Button
    Friend WithEvents lvManoObra As ListView
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents tpEsternos As TabPage
    Friend WithEvents pnExterno As GroupBox
    Friend WithEvents lbFilaExterno As Label
    Friend WithEvents btnCancelarExterno As Button
    Friend WithEvents btnAceptarExterno As Button
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents txtTotalExterno As TextBox
    Friend WithEvents txtPrecioExterno As TextBox
    Friend WithEvents txtUdExterno As TextBox
    Friend WithEvents txtReferenciaExterno As TextBox
    Friend WithEvents btnEliminarExterno As Button
    Friend WithEvents btnModificarExterno As Button
    Friend WithEvents btnAñadirExterno As Button
    Friend WithEvents lvExterno As ListView
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader12 As ColumnHeader
    Friend WithEvents ColumnHeader13 As ColumnHeader
    Friend WithEvents ColumnHeader14 As ColumnHeader
    Friend WithEvents ColumnHeader15 As ColumnHeader
    Friend WithEvents tpMateriales As TabPage
    Friend WithEvents pnMaterial As GroupBox
    Friend WithEvents txtReferenciaMaterial As TextBox
    Friend WithEvents btnBucarMaterial As Button
    Friend WithEvents lbFilaMaterial As Label
    Friend WithEvents btnCancelarMaterial As Button
    Friend WithEvents btnAceptarMaterial As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents txtTotalMaterial As TextBox
    Friend WithEvents txtPrecioMaterial As TextBox
    Friend WithEvents txtUdsMaterial As TextBox
    Friend WithEvents txtConceptoMaterial As TextBox
    Friend WithEvents btnEliminarMaterial As Button
    Friend WithEvents btnModificarMaterial As Button
    Friend WithEvents btnAñadirMaterial As Button
    Friend WithEvents lvMaterial As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader16 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents tpNotas As TabPage
    Friend WithEvents txtNotas As TextBox
    Friend WithEvents txtDescripcion As TextBox
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents txtFechaIncio As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents tm As Timer
    Friend WithEvents Label24 As Label
    Friend WithEvents ColumnHeader17 As ColumnHeader
    Friend WithEvents lbIdMaterial As Label
    Friend WithEvents txtTipoExterno As ComboBox
End Class
