<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarExtratoBancoInterprete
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
        lbRuta = New Label()
        Panel1 = New Panel()
        txtActividad = New ComboBox()
        Label15 = New Label()
        lbIdSubCuentaBanco = New Label()
        btnBuscarCuentaBanco = New Button()
        Label4 = New Label()
        txtDescripcionCuentaBanco = New TextBox()
        txtSubCuentaBanco = New TextBox()
        lvAsiento = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader5 = New ColumnHeader()
        gb1 = New GroupBox()
        txtFilaBanco = New TextBox()
        gb2 = New GroupBox()
        txtColImporteBanco = New TextBox()
        txtColConceptoBanco = New TextBox()
        txtColFechaBanco = New TextBox()
        Label2 = New Label()
        Label5 = New Label()
        Label7 = New Label()
        bgwBanco = New ComponentModel.BackgroundWorker()
        pnEditarPartida = New GroupBox()
        lbasociacion = New Label()
        lbIdSubCuenta = New Label()
        btnBuscarPartida = New Button()
        btnCancelarPartida = New Button()
        btnAceptarPartida = New Button()
        Label3 = New Label()
        Label1 = New Label()
        Label6 = New Label()
        Label9 = New Label()
        Label8 = New Label()
        txtHaber = New TextBox()
        txtDebe = New TextBox()
        txtConcepto = New TextBox()
        cmsConcepto = New ContextMenuStrip(components)
        AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem = New ToolStripMenuItem()
        txtDescripcionCuenta = New TextBox()
        txtFecha = New TextBox()
        txtSubcuenta = New TextBox()
        gb3 = New GroupBox()
        lbSituacion = New Label()
        btnModificarPartida = New Button()
        bgwIncentificarPartidas = New ComponentModel.BackgroundWorker()
        pn1 = New Panel()
        btnBuscarExtrato = New Button()
        btnAbrirExtracto = New Button()
        btnCargarExtrato = New Button()
        btnAceptar = New Button()
        bgwGuardar = New ComponentModel.BackgroundWorker()
        ToolStrip1 = New ToolStrip()
        btnEliminar = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        btnVerExtrato = New Button()
        ofdBuscar = New OpenFileDialog()
        gb1.SuspendLayout()
        gb2.SuspendLayout()
        pnEditarPartida.SuspendLayout()
        cmsConcepto.SuspendLayout()
        gb3.SuspendLayout()
        pn1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' lbRuta
        ' 
        lbRuta.AutoSize = True
        lbRuta.Location = New Point(3, 7)
        lbRuta.Name = "lbRuta"
        lbRuta.Size = New Size(0, 13)
        lbRuta.TabIndex = 0
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.Blue
        Panel1.Location = New Point(2, 27)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(847, 2)
        Panel1.TabIndex = 36
        ' 
        ' txtActividad
        ' 
        txtActividad.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        txtActividad.DropDownStyle = ComboBoxStyle.DropDownList
        txtActividad.FlatStyle = FlatStyle.Flat
        txtActividad.FormattingEnabled = True
        txtActividad.Location = New Point(71, 59)
        txtActividad.Name = "txtActividad"
        txtActividad.Size = New Size(778, 21)
        txtActividad.TabIndex = 38
        txtActividad.TabStop = False
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(6, 62)
        Label15.Name = "Label15"
        Label15.Size = New Size(54, 13)
        Label15.TabIndex = 37
        Label15.Text = "Actividad:"
        ' 
        ' lbIdSubCuentaBanco
        ' 
        lbIdSubCuentaBanco.BorderStyle = BorderStyle.FixedSingle
        lbIdSubCuentaBanco.Location = New Point(146, 79)
        lbIdSubCuentaBanco.Name = "lbIdSubCuentaBanco"
        lbIdSubCuentaBanco.Size = New Size(27, 15)
        lbIdSubCuentaBanco.TabIndex = 39
        lbIdSubCuentaBanco.Visible = False
        ' 
        ' btnBuscarCuentaBanco
        ' 
        btnBuscarCuentaBanco.BackColor = SystemColors.Control
        btnBuscarCuentaBanco.Image = My.Resources.Resources.edit_find_51
        btnBuscarCuentaBanco.Location = New Point(829, 85)
        btnBuscarCuentaBanco.Name = "btnBuscarCuentaBanco"
        btnBuscarCuentaBanco.Size = New Size(20, 20)
        btnBuscarCuentaBanco.TabIndex = 43
        btnBuscarCuentaBanco.UseVisualStyleBackColor = False
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(6, 88)
        Label4.Name = "Label4"
        Label4.Size = New Size(59, 13)
        Label4.TabIndex = 42
        Label4.Text = "Subcuenta"
        ' 
        ' txtDescripcionCuentaBanco
        ' 
        txtDescripcionCuentaBanco.Enabled = False
        txtDescripcionCuentaBanco.Location = New Point(160, 85)
        txtDescripcionCuentaBanco.Name = "txtDescripcionCuentaBanco"
        txtDescripcionCuentaBanco.Size = New Size(671, 20)
        txtDescripcionCuentaBanco.TabIndex = 41
        ' 
        ' txtSubCuentaBanco
        ' 
        txtSubCuentaBanco.Location = New Point(71, 85)
        txtSubCuentaBanco.Name = "txtSubCuentaBanco"
        txtSubCuentaBanco.Size = New Size(83, 20)
        txtSubCuentaBanco.TabIndex = 0
        ' 
        ' lvAsiento
        ' 
        lvAsiento.BackColor = Color.White
        lvAsiento.BorderStyle = BorderStyle.None
        lvAsiento.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader7, ColumnHeader6, ColumnHeader3, ColumnHeader2, ColumnHeader4, ColumnHeader5})
        lvAsiento.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lvAsiento.FullRowSelect = True
        lvAsiento.GridLines = True
        lvAsiento.HideSelection = False
        lvAsiento.Location = New Point(2, 37)
        lvAsiento.Name = "lvAsiento"
        lvAsiento.Size = New Size(1013, 456)
        lvAsiento.TabIndex = 61
        lvAsiento.UseCompatibleStateImageBehavior = False
        lvAsiento.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "id"
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "Fecha"
        ColumnHeader7.Width = 75
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "idcuenta"
        ColumnHeader6.Width = 0
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Cuenta"
        ColumnHeader3.Width = 355
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Concepto"
        ColumnHeader2.Width = 355
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Debe"
        ColumnHeader4.TextAlign = HorizontalAlignment.Right
        ColumnHeader4.Width = 90
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Haber"
        ColumnHeader5.TextAlign = HorizontalAlignment.Right
        ColumnHeader5.Width = 90
        ' 
        ' gb1
        ' 
        gb1.Controls.Add(txtFilaBanco)
        gb1.Location = New Point(892, 30)
        gb1.Name = "gb1"
        gb1.Size = New Size(37, 40)
        gb1.TabIndex = 1
        gb1.TabStop = False
        gb1.Text = "Fila"
        ' 
        ' txtFilaBanco
        ' 
        txtFilaBanco.Location = New Point(5, 15)
        txtFilaBanco.Name = "txtFilaBanco"
        txtFilaBanco.Size = New Size(28, 20)
        txtFilaBanco.TabIndex = 59
        ' 
        ' gb2
        ' 
        gb2.Controls.Add(txtColImporteBanco)
        gb2.Controls.Add(txtColConceptoBanco)
        gb2.Controls.Add(txtColFechaBanco)
        gb2.Controls.Add(Label2)
        gb2.Controls.Add(Label5)
        gb2.Controls.Add(Label7)
        gb2.Location = New Point(935, 30)
        gb2.Name = "gb2"
        gb2.Size = New Size(93, 83)
        gb2.TabIndex = 2
        gb2.TabStop = False
        gb2.Text = "Columnas"
        ' 
        ' txtColImporteBanco
        ' 
        txtColImporteBanco.Location = New Point(68, 57)
        txtColImporteBanco.Name = "txtColImporteBanco"
        txtColImporteBanco.Size = New Size(18, 20)
        txtColImporteBanco.TabIndex = 2
        txtColImporteBanco.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtColConceptoBanco
        ' 
        txtColConceptoBanco.Location = New Point(68, 35)
        txtColConceptoBanco.Name = "txtColConceptoBanco"
        txtColConceptoBanco.Size = New Size(18, 20)
        txtColConceptoBanco.TabIndex = 1
        txtColConceptoBanco.TextAlign = HorizontalAlignment.Center
        ' 
        ' txtColFechaBanco
        ' 
        txtColFechaBanco.Location = New Point(68, 13)
        txtColFechaBanco.Name = "txtColFechaBanco"
        txtColFechaBanco.Size = New Size(18, 20)
        txtColFechaBanco.TabIndex = 0
        txtColFechaBanco.TextAlign = HorizontalAlignment.Center
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(20, 60)
        Label2.Name = "Label2"
        Label2.Size = New Size(42, 13)
        Label2.TabIndex = 0
        Label2.Text = "Importe"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(6, 38)
        Label5.Name = "Label5"
        Label5.Size = New Size(56, 13)
        Label5.TabIndex = 0
        Label5.Text = "Concepto:"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(22, 16)
        Label7.Name = "Label7"
        Label7.Size = New Size(40, 13)
        Label7.TabIndex = 0
        Label7.Text = "Fecha:"
        ' 
        ' bgwBanco
        ' 
        bgwBanco.WorkerReportsProgress = True
        ' 
        ' pnEditarPartida
        ' 
        pnEditarPartida.Controls.Add(lbasociacion)
        pnEditarPartida.Controls.Add(lbIdSubCuenta)
        pnEditarPartida.Controls.Add(btnBuscarPartida)
        pnEditarPartida.Controls.Add(btnCancelarPartida)
        pnEditarPartida.Controls.Add(btnAceptarPartida)
        pnEditarPartida.Controls.Add(Label3)
        pnEditarPartida.Controls.Add(Label1)
        pnEditarPartida.Controls.Add(Label6)
        pnEditarPartida.Controls.Add(Label9)
        pnEditarPartida.Controls.Add(Label8)
        pnEditarPartida.Controls.Add(txtHaber)
        pnEditarPartida.Controls.Add(txtDebe)
        pnEditarPartida.Controls.Add(txtConcepto)
        pnEditarPartida.Controls.Add(txtDescripcionCuenta)
        pnEditarPartida.Controls.Add(txtFecha)
        pnEditarPartida.Controls.Add(txtSubcuenta)
        pnEditarPartida.Location = New Point(0, 89)
        pnEditarPartida.Name = "pnEditarPartida"
        pnEditarPartida.Size = New Size(1021, 55)
        pnEditarPartida.TabIndex = 62
        pnEditarPartida.TabStop = False
        pnEditarPartida.Visible = False
        ' 
        ' lbasociacion
        ' 
        lbasociacion.BorderStyle = BorderStyle.FixedSingle
        lbasociacion.Location = New Point(523, 9)
        lbasociacion.Name = "lbasociacion"
        lbasociacion.Size = New Size(253, 15)
        lbasociacion.TabIndex = 2
        lbasociacion.Visible = False
        ' 
        ' lbIdSubCuenta
        ' 
        lbIdSubCuenta.BorderStyle = BorderStyle.FixedSingle
        lbIdSubCuenta.Location = New Point(118, 10)
        lbIdSubCuenta.Name = "lbIdSubCuenta"
        lbIdSubCuenta.Size = New Size(27, 15)
        lbIdSubCuenta.TabIndex = 2
        lbIdSubCuenta.Visible = False
        ' 
        ' btnBuscarPartida
        ' 
        btnBuscarPartida.BackColor = SystemColors.Control
        btnBuscarPartida.Image = My.Resources.Resources.edit_find_51
        btnBuscarPartida.Location = New Point(421, 28)
        btnBuscarPartida.Name = "btnBuscarPartida"
        btnBuscarPartida.Size = New Size(20, 20)
        btnBuscarPartida.TabIndex = 19
        btnBuscarPartida.UseVisualStyleBackColor = False
        ' 
        ' btnCancelarPartida
        ' 
        btnCancelarPartida.BackColor = SystemColors.Control
        btnCancelarPartida.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarPartida.Location = New Point(992, 26)
        btnCancelarPartida.Name = "btnCancelarPartida"
        btnCancelarPartida.Size = New Size(23, 23)
        btnCancelarPartida.TabIndex = 13
        btnCancelarPartida.UseVisualStyleBackColor = False
        ' 
        ' btnAceptarPartida
        ' 
        btnAceptarPartida.BackColor = SystemColors.Control
        btnAceptarPartida.Image = My.Resources.Resources.dialog_accept1
        btnAceptarPartida.Location = New Point(969, 26)
        btnAceptarPartida.Name = "btnAceptarPartida"
        btnAceptarPartida.Size = New Size(23, 23)
        btnAceptarPartida.TabIndex = 12
        btnAceptarPartida.UseVisualStyleBackColor = False
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(873, 7)
        Label3.Name = "Label3"
        Label3.Size = New Size(36, 13)
        Label3.TabIndex = 10
        Label3.Text = "Haber"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(778, 9)
        Label1.Name = "Label1"
        Label1.Size = New Size(33, 13)
        Label1.TabIndex = 10
        Label1.Text = "Debe"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(447, 7)
        Label6.Name = "Label6"
        Label6.Size = New Size(53, 13)
        Label6.TabIndex = 10
        Label6.Text = "Concepto"
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New Point(3, 9)
        Label9.Name = "Label9"
        Label9.Size = New Size(37, 13)
        Label9.TabIndex = 10
        Label9.Text = "Fecha"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(77, 9)
        Label8.Name = "Label8"
        Label8.Size = New Size(41, 13)
        Label8.TabIndex = 10
        Label8.Text = "Cuenta"
        ' 
        ' txtHaber
        ' 
        txtHaber.Location = New Point(877, 28)
        txtHaber.Name = "txtHaber"
        txtHaber.Size = New Size(89, 20)
        txtHaber.TabIndex = 11
        txtHaber.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtDebe
        ' 
        txtDebe.Location = New Point(782, 28)
        txtDebe.Name = "txtDebe"
        txtDebe.Size = New Size(89, 20)
        txtDebe.TabIndex = 10
        txtDebe.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtConcepto
        ' 
        txtConcepto.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtConcepto.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtConcepto.ContextMenuStrip = cmsConcepto
        txtConcepto.Location = New Point(447, 28)
        txtConcepto.Name = "txtConcepto"
        txtConcepto.Size = New Size(329, 20)
        txtConcepto.TabIndex = 9
        ' 
        ' cmsConcepto
        ' 
        cmsConcepto.Items.AddRange(New ToolStripItem() {AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem})
        cmsConcepto.Name = "cmsConcepto"
        cmsConcepto.Size = New Size(304, 26)
        ' 
        ' AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem
        ' 
        AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem.Name = "AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem"
        AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem.Size = New Size(303, 22)
        AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem.Text = "Asociar seleccion a subcuenta seleccionada"
        ' 
        ' txtDescripcionCuenta
        ' 
        txtDescripcionCuenta.Enabled = False
        txtDescripcionCuenta.Location = New Point(159, 28)
        txtDescripcionCuenta.Name = "txtDescripcionCuenta"
        txtDescripcionCuenta.Size = New Size(263, 20)
        txtDescripcionCuenta.TabIndex = 7
        ' 
        ' txtFecha
        ' 
        txtFecha.Location = New Point(4, 28)
        txtFecha.Name = "txtFecha"
        txtFecha.Size = New Size(68, 20)
        txtFecha.TabIndex = 6
        ' 
        ' txtSubcuenta
        ' 
        txtSubcuenta.Location = New Point(76, 28)
        txtSubcuenta.Name = "txtSubcuenta"
        txtSubcuenta.Size = New Size(83, 20)
        txtSubcuenta.TabIndex = 6
        ' 
        ' gb3
        ' 
        gb3.Controls.Add(lbSituacion)
        gb3.Controls.Add(pnEditarPartida)
        gb3.Controls.Add(btnModificarPartida)
        gb3.Controls.Add(lvAsiento)
        gb3.Location = New Point(7, 137)
        gb3.Name = "gb3"
        gb3.Size = New Size(1021, 503)
        gb3.TabIndex = 63
        gb3.TabStop = False
        ' 
        ' lbSituacion
        ' 
        lbSituacion.AutoSize = True
        lbSituacion.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbSituacion.Location = New Point(9, 491)
        lbSituacion.Name = "lbSituacion"
        lbSituacion.Size = New Size(0, 13)
        lbSituacion.TabIndex = 64
        ' 
        ' btnModificarPartida
        ' 
        btnModificarPartida.BackColor = SystemColors.Control
        btnModificarPartida.Image = My.Resources.Resources.system_quick_restart
        btnModificarPartida.Location = New Point(991, 9)
        btnModificarPartida.Name = "btnModificarPartida"
        btnModificarPartida.Size = New Size(23, 23)
        btnModificarPartida.TabIndex = 63
        btnModificarPartida.UseVisualStyleBackColor = False
        ' 
        ' bgwIncentificarPartidas
        ' 
        bgwIncentificarPartidas.WorkerReportsProgress = True
        ' 
        ' pn1
        ' 
        pn1.Controls.Add(btnBuscarExtrato)
        pn1.Controls.Add(btnAbrirExtracto)
        pn1.Controls.Add(lbRuta)
        pn1.Controls.Add(Panel1)
        pn1.Controls.Add(Label15)
        pn1.Controls.Add(txtActividad)
        pn1.Controls.Add(lbIdSubCuentaBanco)
        pn1.Controls.Add(txtSubCuentaBanco)
        pn1.Controls.Add(btnBuscarCuentaBanco)
        pn1.Controls.Add(txtDescripcionCuentaBanco)
        pn1.Controls.Add(Label4)
        pn1.Location = New Point(7, 30)
        pn1.Name = "pn1"
        pn1.Size = New Size(879, 106)
        pn1.TabIndex = 64
        ' 
        ' btnBuscarExtrato
        ' 
        btnBuscarExtrato.Image = My.Resources.Resources.edit_find_51
        btnBuscarExtrato.Location = New Point(853, 1)
        btnBuscarExtrato.Name = "btnBuscarExtrato"
        btnBuscarExtrato.Size = New Size(26, 26)
        btnBuscarExtrato.TabIndex = 44
        btnBuscarExtrato.UseVisualStyleBackColor = True
        btnBuscarExtrato.Visible = False
        ' 
        ' btnAbrirExtracto
        ' 
        btnAbrirExtracto.Image = My.Resources.Resources.page_excel
        btnAbrirExtracto.Location = New Point(824, 1)
        btnAbrirExtracto.Name = "btnAbrirExtracto"
        btnAbrirExtracto.Size = New Size(26, 26)
        btnAbrirExtracto.TabIndex = 44
        btnAbrirExtracto.UseVisualStyleBackColor = True
        ' 
        ' btnCargarExtrato
        ' 
        btnCargarExtrato.Location = New Point(892, 114)
        btnCargarExtrato.Name = "btnCargarExtrato"
        btnCargarExtrato.Size = New Size(136, 22)
        btnCargarExtrato.TabIndex = 65
        btnCargarExtrato.Text = "Cargar"
        btnCargarExtrato.UseVisualStyleBackColor = True
        ' 
        ' btnAceptar
        ' 
        btnAceptar.BackColor = SystemColors.Control
        btnAceptar.Image = My.Resources.Resources.dialog_accept
        btnAceptar.Location = New Point(1007, 616)
        btnAceptar.Name = "btnAceptar"
        btnAceptar.Size = New Size(27, 27)
        btnAceptar.TabIndex = 66
        btnAceptar.UseVisualStyleBackColor = False
        ' 
        ' bgwGuardar
        ' 
        bgwGuardar.WorkerReportsProgress = True
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnEliminar, ToolStripSeparator2})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(1038, 25)
        ToolStrip1.TabIndex = 69
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' btnEliminar
        ' 
        btnEliminar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnEliminar.Image = My.Resources.Resources.edit_delete_2
        btnEliminar.ImageTransparentColor = Color.Magenta
        btnEliminar.Name = "btnEliminar"
        btnEliminar.Size = New Size(23, 22)
        btnEliminar.Text = "Eliminar"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ' 
        ' btnVerExtrato
        ' 
        btnVerExtrato.Image = My.Resources.Resources.edit_find_and_replace_2
        btnVerExtrato.Location = New Point(892, 76)
        btnVerExtrato.Name = "btnVerExtrato"
        btnVerExtrato.Size = New Size(37, 34)
        btnVerExtrato.TabIndex = 44
        btnVerExtrato.UseVisualStyleBackColor = True
        ' 
        ' ofdBuscar
        ' 
        ofdBuscar.FileName = "OpenFileDialog1"
        ofdBuscar.Multiselect = True
        ' 
        ' frmEditarExtratoBancoInterprete
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(1038, 646)
        Controls.Add(btnVerExtrato)
        Controls.Add(ToolStrip1)
        Controls.Add(btnAceptar)
        Controls.Add(btnCargarExtrato)
        Controls.Add(pn1)
        Controls.Add(gb3)
        Controls.Add(gb1)
        Controls.Add(gb2)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmEditarExtratoBancoInterprete"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Extrato Banco"
        gb1.ResumeLayout(False)
        gb1.PerformLayout()
        gb2.ResumeLayout(False)
        gb2.PerformLayout()
        pnEditarPartida.ResumeLayout(False)
        pnEditarPartida.PerformLayout()
        cmsConcepto.ResumeLayout(False)
        gb3.ResumeLayout(False)
        gb3.PerformLayout()
        pn1.ResumeLayout(False)
        pn1.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents lbRuta As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents lbIdSubCuentaBanco As Label
    Friend WithEvents btnBuscarCuentaBanco As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents txtDescripcionCuentaBanco As TextBox
    Friend WithEvents txtSubCuentaBanco As TextBox
    Friend WithEvents lvAsiento As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents txtFilaBanco As TextBox
    Friend WithEvents gb2 As GroupBox
    Friend WithEvents txtColImporteBanco As TextBox
    Friend WithEvents txtColConceptoBanco As TextBox
    Friend WithEvents txtColFechaBanco As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents bgwBanco As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnEditarPartida As GroupBox
    Friend WithEvents lbIdSubCuenta As Label
    Friend WithEvents btnBuscarPartida As Button
    Friend WithEvents btnCancelarPartida As Button
    Friend WithEvents btnAceptarPartida As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtHaber As TextBox
    Friend WithEvents txtDebe As TextBox
    Friend WithEvents txtConcepto As TextBox
    Friend WithEvents txtDescripcionCuenta As TextBox
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents txtSubcuenta As TextBox
    Friend WithEvents gb3 As GroupBox
    Friend WithEvents btnModificarPartida As Button
    Friend WithEvents lbasociacion As Label
    Friend WithEvents cmsConcepto As ContextMenuStrip
    Friend WithEvents AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents bgwIncentificarPartidas As System.ComponentModel.BackgroundWorker
    Friend WithEvents lbSituacion As Label
    Friend WithEvents pn1 As Panel
    Friend WithEvents btnCargarExtrato As Button
    Friend WithEvents btnAceptar As Button
    Friend WithEvents bgwGuardar As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnAbrirExtracto As System.Windows.Forms.Button
    Friend WithEvents btnVerExtrato As Button
    Friend WithEvents btnBuscarExtrato As Button
    Friend WithEvents ofdBuscar As OpenFileDialog
End Class
