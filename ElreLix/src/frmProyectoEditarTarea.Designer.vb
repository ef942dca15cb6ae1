<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProyectoEditarTarea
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
        Label1 = New Label()
        txtNombre = New TextBox()
        Label2 = New Label()
        udDuracion = New NumericUpDown()
        TabControl1 = New TabControl()
        tpManoObra = New TabPage()
        pnManoObra = New GroupBox()
        btnBuscarTrajador = New Button()
        lbFilaTrabajador = New Label()
        lbidTrabajdor = New Label()
        btnCancelarTrabajdor = New Button()
        btnAceptarTrabajdor = New Button()
        Label9 = New Label()
        Label6 = New Label()
        Label5 = New Label()
        Label4 = New Label()
        txtTotalTrabajador = New TextBox()
        txtPrecioTrabajador = New TextBox()
        txtUdsTrabajador = New TextBox()
        txtNombreTrabajador = New TextBox()
        btnEliminarTrabajador = New Button()
        btnModificarTrabajador = New Button()
        btnAñadirTrabajador = New Button()
        lvManoObra = New ListView()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        ColumnHeader9 = New ColumnHeader()
        tpEsternos = New TabPage()
        pnExterno = New GroupBox()
        lbFilaExterno = New Label()
        btnCancelarExterno = New Button()
        btnAceptarExterno = New Button()
        Label17 = New Label()
        Label18 = New Label()
        Label19 = New Label()
        Label20 = New Label()
        txtTotalExterno = New TextBox()
        txtPrecioExterno = New TextBox()
        txtUdExterno = New TextBox()
        txtReferenciaExterno = New TextBox()
        btnEliminarExterno = New Button()
        btnModificarExterno = New Button()
        btnAñadirExterno = New Button()
        lvExterno = New ListView()
        ColumnHeader11 = New ColumnHeader()
        ColumnHeader12 = New ColumnHeader()
        ColumnHeader13 = New ColumnHeader()
        ColumnHeader14 = New ColumnHeader()
        ColumnHeader15 = New ColumnHeader()
        tpMateriales = New TabPage()
        pnMaterial = New GroupBox()
        txtReferenciaMaterial = New TextBox()
        btnBucarMaterial = New Button()
        lbFilaMaterial = New Label()
        btnCancelarMaterial = New Button()
        btnAceptarMaterial = New Button()
        Label7 = New Label()
        Label8 = New Label()
        Label10 = New Label()
        Label13 = New Label()
        Label11 = New Label()
        txtTotalMaterial = New TextBox()
        txtPrecioMaterial = New TextBox()
        txtUdsMaterial = New TextBox()
        txtConceptoMaterial = New TextBox()
        btnEliminarMaterial = New Button()
        btnModificarMaterial = New Button()
        btnAñadirMaterial = New Button()
        lvMaterial = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader16 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader10 = New ColumnHeader()
        tpNotas = New TabPage()
        txtNotas = New TextBox()
        txtFechaFin = New TextBox()
        Label12 = New Label()
        txtFechaIncio = New TextBox()
        Label3 = New Label()
        tm = New Timer(components)
        btnAceptar = New Button()
        GroupBox1 = New GroupBox()
        Panel1 = New Panel()
        txtTotalCosteExternos = New TextBox()
        txtTotalCosteMObra = New TextBox()
        txtTotalCosteMateriales = New TextBox()
        txtTotalCostes = New TextBox()
        Label22 = New Label()
        Label16 = New Label()
        Label15 = New Label()
        Label14 = New Label()
        Panel2 = New Panel()
        Label21 = New Label()
        lbid = New Label()
        lbIdProyecto = New Label()
        Label23 = New Label()
        txtDescripcion = New TextBox()
        CType(udDuracion, ComponentModel.ISupportInitialize).BeginInit()
        TabControl1.SuspendLayout()
        tpManoObra.SuspendLayout()
        pnManoObra.SuspendLayout()
        tpEsternos.SuspendLayout()
        pnExterno.SuspendLayout()
        tpMateriales.SuspendLayout()
        pnMaterial.SuspendLayout()
        tpNotas.SuspendLayout()
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(4, 33)
        Label1.Name = "Label1"
        Label1.Size = New Size(38, 13)
        Label1.TabIndex = 0
        Label1.Text = "Tarea:"
        ' 
        ' txtNombre
        ' 
        txtNombre.Location = New Point(73, 30)
        txtNombre.Name = "txtNombre"
        txtNombre.Size = New Size(637, 20)
        txtNombre.TabIndex = 1
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(737, 88)
        Label2.Name = "Label2"
        Label2.Size = New Size(53, 13)
        Label2.TabIndex = 0
        Label2.Text = "Duración:"
        ' 
        ' udDuracion
        ' 
        udDuracion.Location = New Point(796, 86)
        udDuracion.Name = "udDuracion"
        udDuracion.Size = New Size(44, 20)
        udDuracion.TabIndex = 2
        udDuracion.TextAlign = HorizontalAlignment.Center
        ' 
        ' TabControl1
        ' 
        TabControl1.Controls.Add(tpManoObra)
        TabControl1.Controls.Add(tpEsternos)
        TabControl1.Controls.Add(tpMateriales)
        TabControl1.Controls.Add(tpNotas)
        TabControl1.Location = New Point(7, 119)
        TabControl1.Name = "TabControl1"
        TabControl1.SelectedIndex = 0
        TabControl1.Size = New Size(844, 307)
        TabControl1.TabIndex = 3
        ' 
        ' tpManoObra
        ' 
        tpManoObra.BackColor = Color.White
        tpManoObra.Controls.Add(pnManoObra)
        tpManoObra.Controls.Add(btnEliminarTrabajador)
        tpManoObra.Controls.Add(btnModificarTrabajador)
        tpManoObra.Controls.Add(btnAñadirTrabajador)
        tpManoObra.Controls.Add(lvManoObra)
        tpManoObra.Location = New Point(4, 22)
        tpManoObra.Name = "tpManoObra"
        tpManoObra.Padding = New Padding(3)
        tpManoObra.Size = New Size(836, 281)
        tpManoObra.TabIndex = 0
        tpManoObra.Text = "Mano de obra"
        ' 
        ' pnManoObra
        ' 
        pnManoObra.Controls.Add(btnBuscarTrajador)
        pnManoObra.Controls.Add(lbFilaTrabajador)
        pnManoObra.Controls.Add(lbidTrabajdor)
        pnManoObra.Controls.Add(btnCancelarTrabajdor)
        pnManoObra.Controls.Add(btnAceptarTrabajdor)
        pnManoObra.Controls.Add(Label9)
        pnManoObra.Controls.Add(Label6)
        pnManoObra.Controls.Add(Label5)
        pnManoObra.Controls.Add(Label4)
        pnManoObra.Controls.Add(txtTotalTrabajador)
        pnManoObra.Controls.Add(txtPrecioTrabajador)
        pnManoObra.Controls.Add(txtUdsTrabajador)
        pnManoObra.Controls.Add(txtNombreTrabajador)
        pnManoObra.Location = New Point(2, 75)
        pnManoObra.Name = "pnManoObra"
        pnManoObra.Size = New Size(834, 55)
        pnManoObra.TabIndex = 21
        pnManoObra.TabStop = False
        pnManoObra.Visible = False
        ' 
        ' btnBuscarTrajador
        ' 
        btnBuscarTrajador.BackColor = SystemColors.Control
        btnBuscarTrajador.Image = My.Resources.Resources.edit_find_51
        btnBuscarTrajador.Location = New Point(554, 29)
        btnBuscarTrajador.Name = "btnBuscarTrajador"
        btnBuscarTrajador.Size = New Size(20, 20)
        btnBuscarTrajador.TabIndex = 19
        btnBuscarTrajador.UseVisualStyleBackColor = False
        ' 
        ' lbFilaTrabajador
        ' 
        lbFilaTrabajador.BorderStyle = BorderStyle.FixedSingle
        lbFilaTrabajador.Location = New Point(400, 11)
        lbFilaTrabajador.Name = "lbFilaTrabajador"
        lbFilaTrabajador.Size = New Size(30, 13)
        lbFilaTrabajador.TabIndex = 17
        lbFilaTrabajador.Visible = False
        ' 
        ' lbidTrabajdor
        ' 
        lbidTrabajdor.BorderStyle = BorderStyle.FixedSingle
        lbidTrabajdor.Location = New Point(328, 12)
        lbidTrabajdor.Name = "lbidTrabajdor"
        lbidTrabajdor.Size = New Size(30, 13)
        lbidTrabajdor.TabIndex = 17
        lbidTrabajdor.Visible = False
        ' 
        ' btnCancelarTrabajdor
        ' 
        btnCancelarTrabajdor.BackColor = SystemColors.Control
        btnCancelarTrabajdor.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarTrabajdor.Location = New Point(805, 27)
        btnCancelarTrabajdor.Name = "btnCancelarTrabajdor"
        btnCancelarTrabajdor.Size = New Size(23, 23)
        btnCancelarTrabajdor.TabIndex = 16
        btnCancelarTrabajdor.UseVisualStyleBackColor = False
        ' 
        ' btnAceptarTrabajdor
        ' 
        btnAceptarTrabajdor.BackColor = SystemColors.Control
        btnAceptarTrabajdor.Image = My.Resources.Resources.dialog_accept
        btnAceptarTrabajdor.Location = New Point(782, 27)
        btnAceptarTrabajdor.Name = "btnAceptarTrabajdor"
        btnAceptarTrabajdor.Size = New Size(23, 23)
        btnAceptarTrabajdor.TabIndex = 15
        btnAceptarTrabajdor.UseVisualStyleBackColor = False
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New Point(698, 13)
        Label9.Name = "Label9"
        Label9.Size = New Size(34, 13)
        Label9.TabIndex = 10
        Label9.Text = "Total:"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(623, 13)
        Label6.Name = "Label6"
        Label6.Size = New Size(56, 13)
        Label6.TabIndex = 10
        Label6.Text = "Precio/Hr:"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(574, 13)
        Label5.Name = "Label5"
        Label5.Size = New Size(38, 13)
        Label5.TabIndex = 10
        Label5.Text = "Horas:"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(8, 12)
        Label4.Name = "Label4"
        Label4.Size = New Size(49, 13)
        Label4.TabIndex = 10
        Label4.Text = "Trajador:"
        ' 
        ' txtTotalTrabajador
        ' 
        txtTotalTrabajador.Location = New Point(701, 29)
        txtTotalTrabajador.Name = "txtTotalTrabajador"
        txtTotalTrabajador.ReadOnly = True
        txtTotalTrabajador.Size = New Size(77, 20)
        txtTotalTrabajador.TabIndex = 12
        txtTotalTrabajador.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtPrecioTrabajador
        ' 
        txtPrecioTrabajador.Location = New Point(626, 29)
        txtPrecioTrabajador.Name = "txtPrecioTrabajador"
        txtPrecioTrabajador.Size = New Size(72, 20)
        txtPrecioTrabajador.TabIndex = 9
        txtPrecioTrabajador.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtUdsTrabajador
        ' 
        txtUdsTrabajador.Location = New Point(575, 29)
        txtUdsTrabajador.Name = "txtUdsTrabajador"
        txtUdsTrabajador.Size = New Size(49, 20)
        txtUdsTrabajador.TabIndex = 8
        txtUdsTrabajador.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtNombreTrabajador
        ' 
        txtNombreTrabajador.Location = New Point(11, 29)
        txtNombreTrabajador.Name = "txtNombreTrabajador"
        txtNombreTrabajador.ReadOnly = True
        txtNombreTrabajador.Size = New Size(545, 20)
        txtNombreTrabajador.TabIndex = 7
        ' 
        ' btnEliminarTrabajador
        ' 
        btnEliminarTrabajador.BackColor = SystemColors.Control
        btnEliminarTrabajador.Image = My.Resources.Resources.dialog_close_21
        btnEliminarTrabajador.Location = New Point(758, 4)
        btnEliminarTrabajador.Name = "btnEliminarTrabajador"
        btnEliminarTrabajador.Size = New Size(23, 23)
        btnEliminarTrabajador.TabIndex = 24
        btnEliminarTrabajador.UseVisualStyleBackColor = False
        ' 
        ' btnModificarTrabajador
        ' 
        btnModificarTrabajador.BackColor = SystemColors.Control
        btnModificarTrabajador.Image = My.Resources.Resources.system_quick_restart
        btnModificarTrabajador.Location = New Point(783, 4)
        btnModificarTrabajador.Name = "btnModificarTrabajador"
        btnModificarTrabajador.Size = New Size(23, 23)
        btnModificarTrabajador.TabIndex = 23
        btnModificarTrabajador.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirTrabajador
        ' 
        btnAñadirTrabajador.BackColor = SystemColors.Control
        btnAñadirTrabajador.Image = My.Resources.Resources.list_add_5
        btnAñadirTrabajador.Location = New Point(807, 4)
        btnAñadirTrabajador.Name = "btnAñadirTrabajador"
        btnAñadirTrabajador.Size = New Size(23, 23)
        btnAñadirTrabajador.TabIndex = 22
        btnAñadirTrabajador.UseVisualStyleBackColor = False
        ' 
        ' lvManoObra
        ' 
        lvManoObra.Columns.AddRange(New ColumnHeader() {ColumnHeader5, ColumnHeader6, ColumnHeader7, ColumnHeader8, ColumnHeader9})
        lvManoObra.FullRowSelect = True
        lvManoObra.GridLines = True
        lvManoObra.HideSelection = False
        lvManoObra.Location = New Point(4, 31)
        lvManoObra.Name = "lvManoObra"
        lvManoObra.Size = New Size(826, 237)
        lvManoObra.TabIndex = 20
        lvManoObra.UseCompatibleStateImageBehavior = False
        lvManoObra.View = View.Details
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "idTrabajador"
        ColumnHeader5.Width = 0
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "Trabajador"
        ColumnHeader6.Width = 570
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "Uds."
        ColumnHeader7.Width = 55
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "Precio"
        ColumnHeader8.TextAlign = HorizontalAlignment.Right
        ColumnHeader8.Width = 75
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "Total"
        ColumnHeader9.TextAlign = HorizontalAlignment.Right
        ColumnHeader9.Width = 80
        ' 
        ' tpEsternos
        ' 
        tpEsternos.BackColor = Color.White
        tpEsternos.Controls.Add(pnExterno)
        tpEsternos.Controls.Add(btnEliminarExterno)
        tpEsternos.Controls.Add(btnModificarExterno)
        tpEsternos.Controls.Add(btnAñadirExterno)
        tpEsternos.Controls.Add(lvExterno)
        tpEsternos.Location = New Point(4, 22)
        tpEsternos.Name = "tpEsternos"
        tpEsternos.Padding = New Padding(3)
        tpEsternos.Size = New Size(836, 281)
        tpEsternos.TabIndex = 3
        tpEsternos.Text = "Externos"
        ' 
        ' pnExterno
        ' 
        pnExterno.Controls.Add(lbFilaExterno)
        pnExterno.Controls.Add(btnCancelarExterno)
        pnExterno.Controls.Add(btnAceptarExterno)
        pnExterno.Controls.Add(Label17)
        pnExterno.Controls.Add(Label18)
        pnExterno.Controls.Add(Label19)
        pnExterno.Controls.Add(Label20)
        pnExterno.Controls.Add(txtTotalExterno)
        pnExterno.Controls.Add(txtPrecioExterno)
        pnExterno.Controls.Add(txtUdExterno)
        pnExterno.Controls.Add(txtReferenciaExterno)
        pnExterno.Location = New Point(1, 91)
        pnExterno.Name = "pnExterno"
        pnExterno.Size = New Size(835, 55)
        pnExterno.TabIndex = 29
        pnExterno.TabStop = False
        pnExterno.Visible = False
        ' 
        ' lbFilaExterno
        ' 
        lbFilaExterno.BorderStyle = BorderStyle.FixedSingle
        lbFilaExterno.Location = New Point(516, 14)
        lbFilaExterno.Name = "lbFilaExterno"
        lbFilaExterno.Size = New Size(30, 13)
        lbFilaExterno.TabIndex = 17
        lbFilaExterno.Visible = False
        ' 
        ' btnCancelarExterno
        ' 
        btnCancelarExterno.BackColor = SystemColors.Control
        btnCancelarExterno.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarExterno.Location = New Point(807, 27)
        btnCancelarExterno.Name = "btnCancelarExterno"
        btnCancelarExterno.Size = New Size(23, 23)
        btnCancelarExterno.TabIndex = 16
        btnCancelarExterno.UseVisualStyleBackColor = False
        ' 
        ' btnAceptarExterno
        ' 
        btnAceptarExterno.BackColor = SystemColors.Control
        btnAceptarExterno.Image = My.Resources.Resources.dialog_accept
        btnAceptarExterno.Location = New Point(784, 27)
        btnAceptarExterno.Name = "btnAceptarExterno"
        btnAceptarExterno.Size = New Size(23, 23)
        btnAceptarExterno.TabIndex = 15
        btnAceptarExterno.UseVisualStyleBackColor = False
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Location = New Point(700, 13)
        Label17.Name = "Label17"
        Label17.Size = New Size(34, 13)
        Label17.TabIndex = 10
        Label17.Text = "Total:"
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Location = New Point(625, 13)
        Label18.Name = "Label18"
        Label18.Size = New Size(40, 13)
        Label18.TabIndex = 10
        Label18.Text = "Precio:"
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Location = New Point(576, 13)
        Label19.Name = "Label19"
        Label19.Size = New Size(48, 13)
        Label19.TabIndex = 10
        Label19.Text = "Ud/dias:"
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Location = New Point(8, 13)
        Label20.Name = "Label20"
        Label20.Size = New Size(97, 13)
        Label20.TabIndex = 10
        Label20.Text = "Referencia externo"
        ' 
        ' txtTotalExterno
        ' 
        txtTotalExterno.Location = New Point(703, 29)
        txtTotalExterno.Name = "txtTotalExterno"
        txtTotalExterno.ReadOnly = True
        txtTotalExterno.Size = New Size(77, 20)
        txtTotalExterno.TabIndex = 12
        txtTotalExterno.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtPrecioExterno
        ' 
        txtPrecioExterno.Location = New Point(628, 29)
        txtPrecioExterno.Name = "txtPrecioExterno"
        txtPrecioExterno.Size = New Size(72, 20)
        txtPrecioExterno.TabIndex = 9
        txtPrecioExterno.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtUdExterno
        ' 
        txtUdExterno.Location = New Point(577, 29)
        txtUdExterno.Name = "txtUdExterno"
        txtUdExterno.Size = New Size(49, 20)
        txtUdExterno.TabIndex = 8
        txtUdExterno.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtReferenciaExterno
        ' 
        txtReferenciaExterno.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtReferenciaExterno.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtReferenciaExterno.Location = New Point(11, 29)
        txtReferenciaExterno.Name = "txtReferenciaExterno"
        txtReferenciaExterno.Size = New Size(560, 20)
        txtReferenciaExterno.TabIndex = 7
        ' 
        ' btnEliminarExterno
        ' 
        btnEliminarExterno.BackColor = SystemColors.Control
        btnEliminarExterno.Image = My.Resources.Resources.dialog_close_21
        btnEliminarExterno.Location = New Point(758, 4)
        btnEliminarExterno.Name = "btnEliminarExterno"
        btnEliminarExterno.Size = New Size(23, 23)
        btnEliminarExterno.TabIndex = 32
        btnEliminarExterno.UseVisualStyleBackColor = False
        ' 
        ' btnModificarExterno
        ' 
        btnModificarExterno.BackColor = SystemColors.Control
        btnModificarExterno.Image = My.Resources.Resources.system_quick_restart
        btnModificarExterno.Location = New Point(783, 4)
        btnModificarExterno.Name = "btnModificarExterno"
        btnModificarExterno.Size = New Size(23, 23)
        btnModificarExterno.TabIndex = 31
        btnModificarExterno.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirExterno
        ' 
        btnAñadirExterno.BackColor = SystemColors.Control
        btnAñadirExterno.Image = My.Resources.Resources.list_add_5
        btnAñadirExterno.Location = New Point(807, 4)
        btnAñadirExterno.Name = "btnAñadirExterno"
        btnAñadirExterno.Size = New Size(23, 23)
        btnAñadirExterno.TabIndex = 30
        btnAñadirExterno.UseVisualStyleBackColor = False
        ' 
        ' lvExterno
        ' 
        lvExterno.Columns.AddRange(New ColumnHeader() {ColumnHeader11, ColumnHeader12, ColumnHeader13, ColumnHeader14, ColumnHeader15})
        lvExterno.FullRowSelect = True
        lvExterno.GridLines = True
        lvExterno.HideSelection = False
        lvExterno.Location = New Point(4, 31)
        lvExterno.Name = "lvExterno"
        lvExterno.Size = New Size(826, 237)
        lvExterno.TabIndex = 28
        lvExterno.UseCompatibleStateImageBehavior = False
        lvExterno.View = View.Details
        ' 
        ' ColumnHeader11
        ' 
        ColumnHeader11.Text = "idTrabajador"
        ColumnHeader11.Width = 0
        ' 
        ' ColumnHeader12
        ' 
        ColumnHeader12.Text = "Referencia externo"
        ColumnHeader12.Width = 570
        ' 
        ' ColumnHeader13
        ' 
        ColumnHeader13.Text = "Uds."
        ColumnHeader13.Width = 55
        ' 
        ' ColumnHeader14
        ' 
        ColumnHeader14.Text = "Precio"
        ColumnHeader14.TextAlign = HorizontalAlignment.Right
        ColumnHeader14.Width = 75
        ' 
        ' ColumnHeader15
        ' 
        ColumnHeader15.Text = "Total"
        ColumnHeader15.TextAlign = HorizontalAlignment.Right
        ColumnHeader15.Width = 80
        ' 
        ' tpMateriales
        ' 
        tpMateriales.BackColor = Color.White
        tpMateriales.Controls.Add(pnMaterial)
        tpMateriales.Controls.Add(btnEliminarMaterial)
        tpMateriales.Controls.Add(btnModificarMaterial)
        tpMateriales.Controls.Add(btnAñadirMaterial)
        tpMateriales.Controls.Add(lvMaterial)
        tpMateriales.Location = New Point(4, 22)
        tpMateriales.Name = "tpMateriales"
        tpMateriales.Padding = New Padding(3)
        tpMateriales.Size = New Size(836, 281)
        tpMateriales.TabIndex = 1
        tpMateriales.Text = "Materiales"
        ' 
        ' pnMaterial
        ' 
        pnMaterial.Controls.Add(txtReferenciaMaterial)
        pnMaterial.Controls.Add(btnBucarMaterial)
        pnMaterial.Controls.Add(lbFilaMaterial)
        pnMaterial.Controls.Add(btnCancelarMaterial)
        pnMaterial.Controls.Add(btnAceptarMaterial)
        pnMaterial.Controls.Add(Label7)
        pnMaterial.Controls.Add(Label8)
        pnMaterial.Controls.Add(Label10)
        pnMaterial.Controls.Add(Label13)
        pnMaterial.Controls.Add(Label11)
        pnMaterial.Controls.Add(txtTotalMaterial)
        pnMaterial.Controls.Add(txtPrecioMaterial)
        pnMaterial.Controls.Add(txtUdsMaterial)
        pnMaterial.Controls.Add(txtConceptoMaterial)
        pnMaterial.Location = New Point(1, 91)
        pnMaterial.Name = "pnMaterial"
        pnMaterial.Size = New Size(835, 55)
        pnMaterial.TabIndex = 23
        pnMaterial.TabStop = False
        pnMaterial.Visible = False
        ' 
        ' txtReferenciaMaterial
        ' 
        txtReferenciaMaterial.Location = New Point(11, 29)
        txtReferenciaMaterial.Name = "txtReferenciaMaterial"
        txtReferenciaMaterial.Size = New Size(88, 20)
        txtReferenciaMaterial.TabIndex = 20
        ' 
        ' btnBucarMaterial
        ' 
        btnBucarMaterial.BackColor = SystemColors.Control
        btnBucarMaterial.Image = My.Resources.Resources.edit_find_51
        btnBucarMaterial.Location = New Point(556, 29)
        btnBucarMaterial.Name = "btnBucarMaterial"
        btnBucarMaterial.Size = New Size(20, 20)
        btnBucarMaterial.TabIndex = 19
        btnBucarMaterial.UseVisualStyleBackColor = False
        ' 
        ' lbFilaMaterial
        ' 
        lbFilaMaterial.BorderStyle = BorderStyle.FixedSingle
        lbFilaMaterial.Location = New Point(516, 14)
        lbFilaMaterial.Name = "lbFilaMaterial"
        lbFilaMaterial.Size = New Size(30, 13)
        lbFilaMaterial.TabIndex = 17
        lbFilaMaterial.Visible = False
        ' 
        ' btnCancelarMaterial
        ' 
        btnCancelarMaterial.BackColor = SystemColors.Control
        btnCancelarMaterial.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarMaterial.Location = New Point(807, 27)
        btnCancelarMaterial.Name = "btnCancelarMaterial"
        btnCancelarMaterial.Size = New Size(23, 23)
        btnCancelarMaterial.TabIndex = 16
        btnCancelarMaterial.UseVisualStyleBackColor = False
        ' 
        ' btnAceptarMaterial
        ' 
        btnAceptarMaterial.BackColor = SystemColors.Control
        btnAceptarMaterial.Image = My.Resources.Resources.dialog_accept
        btnAceptarMaterial.Location = New Point(784, 27)
        btnAceptarMaterial.Name = "btnAceptarMaterial"
        btnAceptarMaterial.Size = New Size(23, 23)
        btnAceptarMaterial.TabIndex = 15
        btnAceptarMaterial.UseVisualStyleBackColor = False
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(700, 13)
        Label7.Name = "Label7"
        Label7.Size = New Size(34, 13)
        Label7.TabIndex = 10
        Label7.Text = "Total:"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(625, 13)
        Label8.Name = "Label8"
        Label8.Size = New Size(40, 13)
        Label8.TabIndex = 10
        Label8.Text = "Precio:"
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New Point(576, 13)
        Label10.Name = "Label10"
        Label10.Size = New Size(24, 13)
        Label10.TabIndex = 10
        Label10.Text = "Ud:"
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Location = New Point(106, 12)
        Label13.Name = "Label13"
        Label13.Size = New Size(44, 13)
        Label13.TabIndex = 10
        Label13.Text = "Material"
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Location = New Point(16, 12)
        Label11.Name = "Label11"
        Label11.Size = New Size(27, 13)
        Label11.TabIndex = 10
        Label11.Text = "Ref."
        ' 
        ' txtTotalMaterial
        ' 
        txtTotalMaterial.Location = New Point(703, 29)
        txtTotalMaterial.Name = "txtTotalMaterial"
        txtTotalMaterial.ReadOnly = True
        txtTotalMaterial.Size = New Size(77, 20)
        txtTotalMaterial.TabIndex = 12
        txtTotalMaterial.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtPrecioMaterial
        ' 
        txtPrecioMaterial.Location = New Point(628, 29)
        txtPrecioMaterial.Name = "txtPrecioMaterial"
        txtPrecioMaterial.Size = New Size(72, 20)
        txtPrecioMaterial.TabIndex = 9
        txtPrecioMaterial.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtUdsMaterial
        ' 
        txtUdsMaterial.Location = New Point(577, 29)
        txtUdsMaterial.Name = "txtUdsMaterial"
        txtUdsMaterial.Size = New Size(49, 20)
        txtUdsMaterial.TabIndex = 8
        txtUdsMaterial.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtConceptoMaterial
        ' 
        txtConceptoMaterial.Location = New Point(105, 29)
        txtConceptoMaterial.Name = "txtConceptoMaterial"
        txtConceptoMaterial.Size = New Size(453, 20)
        txtConceptoMaterial.TabIndex = 7
        ' 
        ' btnEliminarMaterial
        ' 
        btnEliminarMaterial.BackColor = SystemColors.Control
        btnEliminarMaterial.Image = My.Resources.Resources.dialog_close_21
        btnEliminarMaterial.Location = New Point(758, 4)
        btnEliminarMaterial.Name = "btnEliminarMaterial"
        btnEliminarMaterial.Size = New Size(23, 23)
        btnEliminarMaterial.TabIndex = 27
        btnEliminarMaterial.UseVisualStyleBackColor = False
        ' 
        ' btnModificarMaterial
        ' 
        btnModificarMaterial.BackColor = SystemColors.Control
        btnModificarMaterial.Image = My.Resources.Resources.system_quick_restart
        btnModificarMaterial.Location = New Point(783, 4)
        btnModificarMaterial.Name = "btnModificarMaterial"
        btnModificarMaterial.Size = New Size(23, 23)
        btnModificarMaterial.TabIndex = 26
        btnModificarMaterial.UseVisualStyleBackColor = False
        ' 
        ' btnAñadirMaterial
        ' 
        btnAñadirMaterial.BackColor = SystemColors.Control
        btnAñadirMaterial.Image = My.Resources.Resources.list_add_5
        btnAñadirMaterial.Location = New Point(807, 4)
        btnAñadirMaterial.Name = "btnAñadirMaterial"
        btnAñadirMaterial.Size = New Size(23, 23)
        btnAñadirMaterial.TabIndex = 25
        btnAñadirMaterial.UseVisualStyleBackColor = False
        ' 
        ' lvMaterial
        ' 
        lvMaterial.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader16, ColumnHeader2, ColumnHeader3, ColumnHeader4, ColumnHeader10})
        lvMaterial.FullRowSelect = True
        lvMaterial.GridLines = True
        lvMaterial.HideSelection = False
        lvMaterial.Location = New Point(4, 31)
        lvMaterial.Name = "lvMaterial"
        lvMaterial.Size = New Size(826, 237)
        lvMaterial.TabIndex = 22
        lvMaterial.UseCompatibleStateImageBehavior = False
        lvMaterial.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "idTrabajador"
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader16
        ' 
        ColumnHeader16.Text = "Referencia"
        ColumnHeader16.Width = 0
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Material"
        ColumnHeader2.Width = 570
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Uds."
        ColumnHeader3.Width = 55
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Precio"
        ColumnHeader4.TextAlign = HorizontalAlignment.Right
        ColumnHeader4.Width = 75
        ' 
        ' ColumnHeader10
        ' 
        ColumnHeader10.Text = "Total"
        ColumnHeader10.TextAlign = HorizontalAlignment.Right
        ColumnHeader10.Width = 80
        ' 
        ' tpNotas
        ' 
        tpNotas.BackColor = Color.White
        tpNotas.Controls.Add(txtNotas)
        tpNotas.Location = New Point(4, 22)
        tpNotas.Name = "tpNotas"
        tpNotas.Padding = New Padding(3)
        tpNotas.Size = New Size(836, 281)
        tpNotas.TabIndex = 2
        tpNotas.Text = "Notas"
        ' 
        ' txtNotas
        ' 
        txtNotas.Location = New Point(6, 6)
        txtNotas.Multiline = True
        txtNotas.Name = "txtNotas"
        txtNotas.Size = New Size(824, 269)
        txtNotas.TabIndex = 22
        ' 
        ' txtFechaFin
        ' 
        txtFechaFin.Location = New Point(768, 60)
        txtFechaFin.Name = "txtFechaFin"
        txtFechaFin.Size = New Size(72, 20)
        txtFechaFin.TabIndex = 1
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Location = New Point(738, 63)
        Label12.Name = "Label12"
        Label12.Size = New Size(24, 13)
        Label12.TabIndex = 0
        Label12.Text = "Fin:"
        ' 
        ' txtFechaIncio
        ' 
        txtFechaIncio.Location = New Point(768, 30)
        txtFechaIncio.Name = "txtFechaIncio"
        txtFechaIncio.Size = New Size(72, 20)
        txtFechaIncio.TabIndex = 1
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(729, 33)
        Label3.Name = "Label3"
        Label3.Size = New Size(33, 13)
        Label3.TabIndex = 0
        Label3.Text = "Incio:"
        ' 
        ' tm
        ' 
        ' 
        ' btnAceptar
        ' 
        btnAceptar.BackColor = SystemColors.Control
        btnAceptar.Image = My.Resources.Resources.dialog_accept
        btnAceptar.Location = New Point(824, 468)
        btnAceptar.Name = "btnAceptar"
        btnAceptar.Size = New Size(27, 25)
        btnAceptar.TabIndex = 107
        btnAceptar.UseVisualStyleBackColor = False
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(Panel1)
        GroupBox1.Controls.Add(txtTotalCosteExternos)
        GroupBox1.Controls.Add(txtTotalCosteMObra)
        GroupBox1.Controls.Add(txtTotalCosteMateriales)
        GroupBox1.Controls.Add(txtTotalCostes)
        GroupBox1.Controls.Add(Label22)
        GroupBox1.Controls.Add(Label16)
        GroupBox1.Controls.Add(Label15)
        GroupBox1.Controls.Add(Label14)
        GroupBox1.Location = New Point(11, 425)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(840, 60)
        GroupBox1.TabIndex = 108
        GroupBox1.TabStop = False
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.Blue
        Panel1.Location = New Point(371, 26)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(418, 2)
        Panel1.TabIndex = 2
        ' 
        ' txtTotalCosteExternos
        ' 
        txtTotalCosteExternos.Location = New Point(477, 34)
        txtTotalCosteExternos.Name = "txtTotalCosteExternos"
        txtTotalCosteExternos.Size = New Size(100, 20)
        txtTotalCosteExternos.TabIndex = 1
        txtTotalCosteExternos.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtTotalCosteMObra
        ' 
        txtTotalCosteMObra.Location = New Point(371, 34)
        txtTotalCosteMObra.Name = "txtTotalCosteMObra"
        txtTotalCosteMObra.Size = New Size(100, 20)
        txtTotalCosteMObra.TabIndex = 1
        txtTotalCosteMObra.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtTotalCosteMateriales
        ' 
        txtTotalCosteMateriales.Location = New Point(583, 34)
        txtTotalCosteMateriales.Name = "txtTotalCosteMateriales"
        txtTotalCosteMateriales.Size = New Size(100, 20)
        txtTotalCosteMateriales.TabIndex = 1
        txtTotalCosteMateriales.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtTotalCostes
        ' 
        txtTotalCostes.Location = New Point(689, 34)
        txtTotalCostes.Name = "txtTotalCostes"
        txtTotalCostes.Size = New Size(100, 20)
        txtTotalCostes.TabIndex = 1
        txtTotalCostes.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Location = New Point(724, 11)
        Label22.Name = "Label22"
        Label22.Size = New Size(65, 13)
        Label22.TabIndex = 0
        Label22.Text = "Total costes"
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Location = New Point(501, 10)
        Label16.Name = "Label16"
        Label16.Size = New Size(78, 13)
        Label16.TabIndex = 0
        Label16.Text = "Coste Externos"
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(598, 10)
        Label15.Name = "Label15"
        Label15.Size = New Size(85, 13)
        Label15.TabIndex = 0
        Label15.Text = "Coste Materiales"
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Location = New Point(396, 10)
        Label14.Name = "Label14"
        Label14.Size = New Size(75, 13)
        Label14.TabIndex = 0
        Label14.Text = "Coste M. Obra"
        ' 
        ' Panel2
        ' 
        Panel2.BackColor = Color.Blue
        Panel2.Location = New Point(7, 112)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(840, 2)
        Panel2.TabIndex = 2
        ' 
        ' Label21
        ' 
        Label21.BackColor = Color.Fuchsia
        Label21.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label21.ForeColor = Color.White
        Label21.Location = New Point(-3, 9)
        Label21.Name = "Label21"
        Label21.Size = New Size(850, 16)
        Label21.TabIndex = 109
        Label21.Text = "Proyecto"
        Label21.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' lbid
        ' 
        lbid.Location = New Point(98, 10)
        lbid.Name = "lbid"
        lbid.Size = New Size(46, 14)
        lbid.TabIndex = 110
        lbid.Visible = False
        ' 
        ' lbIdProyecto
        ' 
        lbIdProyecto.Location = New Point(46, 10)
        lbIdProyecto.Name = "lbIdProyecto"
        lbIdProyecto.Size = New Size(46, 14)
        lbIdProyecto.TabIndex = 110
        lbIdProyecto.Visible = False
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Location = New Point(4, 59)
        Label23.Name = "Label23"
        Label23.Size = New Size(66, 13)
        Label23.TabIndex = 0
        Label23.Text = "Descripción:"
        ' 
        ' txtDescripcion
        ' 
        txtDescripcion.Location = New Point(73, 56)
        txtDescripcion.Multiline = True
        txtDescripcion.Name = "txtDescripcion"
        txtDescripcion.Size = New Size(637, 50)
        txtDescripcion.TabIndex = 1
        ' 
        ' frmProyectoEditarTarea
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(856, 498)
        Controls.Add(lbIdProyecto)
        Controls.Add(lbid)
        Controls.Add(Label21)
        Controls.Add(Panel2)
        Controls.Add(btnAceptar)
        Controls.Add(GroupBox1)
        Controls.Add(udDuracion)
        Controls.Add(Label2)
        Controls.Add(txtFechaFin)
        Controls.Add(Label12)
        Controls.Add(TabControl1)
        Controls.Add(txtDescripcion)
        Controls.Add(txtNombre)
        Controls.Add(txtFechaIncio)
        Controls.Add(Label23)
        Controls.Add(Label1)
        Controls.Add(Label3)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmProyectoEditarTarea"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Editar Tarea"
        CType(udDuracion, ComponentModel.ISupportInitialize).EndInit()
        TabControl1.ResumeLayout(False)
        tpManoObra.ResumeLayout(False)
        pnManoObra.ResumeLayout(False)
        pnManoObra.PerformLayout()
        tpEsternos.ResumeLayout(False)
        pnExterno.ResumeLayout(False)
        pnExterno.PerformLayout()
        tpMateriales.ResumeLayout(False)
        pnMaterial.ResumeLayout(False)
        pnMaterial.PerformLayout()
        tpNotas.ResumeLayout(False)
        tpNotas.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents udDuracion As NumericUpDown
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tpManoObra As TabPage
    Friend WithEvents tpMateriales As TabPage
    Friend WithEvents lvManoObra As ListView
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents pnManoObra As GroupBox
    Friend WithEvents btnBuscarTrajador As Button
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
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents pnMaterial As GroupBox
    Friend WithEvents btnBucarMaterial As Button
    Friend WithEvents lbFilaMaterial As Label
    Friend WithEvents btnCancelarMaterial As Button
    Friend WithEvents btnAceptarMaterial As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents txtTotalMaterial As TextBox
    Friend WithEvents txtPrecioMaterial As TextBox
    Friend WithEvents txtUdsMaterial As TextBox
    Friend WithEvents txtConceptoMaterial As TextBox
    Friend WithEvents lvMaterial As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents btnEliminarTrabajador As Button
    Friend WithEvents btnModificarTrabajador As Button
    Friend WithEvents btnAñadirTrabajador As Button
    Friend WithEvents btnEliminarMaterial As Button
    Friend WithEvents btnModificarMaterial As Button
    Friend WithEvents btnAñadirMaterial As Button
    Friend WithEvents txtFechaFin As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtFechaIncio As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lbFilaTrabajador As Label
    Friend WithEvents txtReferenciaMaterial As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents tm As Timer
    Friend WithEvents btnAceptar As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtTotalCosteMObra As TextBox
    Friend WithEvents txtTotalCosteMateriales As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents txtTotalCostes As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents tpNotas As TabPage
    Friend WithEvents txtNotas As TextBox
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
    Friend WithEvents txtTotalCosteExternos As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents lbid As Label
    Friend WithEvents lbIdProyecto As Label
    Friend WithEvents ColumnHeader16 As ColumnHeader
    Friend WithEvents Label23 As Label
    Friend WithEvents txtDescripcion As TextBox
End Class
