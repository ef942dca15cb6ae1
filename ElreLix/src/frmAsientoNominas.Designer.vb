<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAsientoNominas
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbIdSujeto = New System.Windows.Forms.Label()
        Me.lbidAsiento = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.pnEditarPartida = New System.Windows.Forms.GroupBox()
        Me.lbIdSubCuenta = New System.Windows.Forms.Label()
        Me.lbAccionApunte = New System.Windows.Forms.Label()
        Me.btnBuscarPartida = New System.Windows.Forms.Button()
        Me.btnCancelarPartida = New System.Windows.Forms.Button()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtModelosAfectados = New System.Windows.Forms.TextBox()
        Me.txtHaber = New System.Windows.Forms.TextBox()
        Me.txtDebe = New System.Windows.Forms.TextBox()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.txtDescripcionCuenta = New System.Windows.Forms.TextBox()
        Me.txtSubcuenta = New System.Windows.Forms.TextBox()
        Me.btnEliminarPartida = New System.Windows.Forms.Button()
        Me.lbSaldoDescuadre = New System.Windows.Forms.Label()
        Me.lbSaldoHaber = New System.Windows.Forms.Label()
        Me.lbSaldoDebe = New System.Windows.Forms.Label()
        Me.btnModificarPartida = New System.Windows.Forms.Button()
        Me.btnAñadirApunte = New System.Windows.Forms.Button()
        Me.lvAsiento = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnEditarPartida.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lbIdSujeto)
        Me.Panel1.Controls.Add(Me.lbidAsiento)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtFecha)
        Me.Panel1.Controls.Add(Me.lbejercicio)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1087, 281)
        Me.Panel1.TabIndex = 1
        '
        'lbIdSujeto
        '
        Me.lbIdSujeto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSujeto.Location = New System.Drawing.Point(375, 9)
        Me.lbIdSujeto.Name = "lbIdSujeto"
        Me.lbIdSujeto.Size = New System.Drawing.Size(27, 15)
        Me.lbIdSujeto.TabIndex = 2
        Me.lbIdSujeto.Visible = False
        '
        'lbidAsiento
        '
        Me.lbidAsiento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidAsiento.Location = New System.Drawing.Point(342, 9)
        Me.lbidAsiento.Name = "lbidAsiento"
        Me.lbidAsiento.Size = New System.Drawing.Size(27, 15)
        Me.lbidAsiento.TabIndex = 2
        Me.lbidAsiento.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(1061, 251)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 5
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(969, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Fecha:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(1009, 0)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(35, 20)
        Me.txtFecha.TabIndex = 0
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(1043, 3)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 13)
        Me.lbejercicio.TabIndex = 7
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.pnEditarPartida)
        Me.GroupBox3.Controls.Add(Me.btnEliminarPartida)
        Me.GroupBox3.Controls.Add(Me.lbSaldoDescuadre)
        Me.GroupBox3.Controls.Add(Me.lbSaldoHaber)
        Me.GroupBox3.Controls.Add(Me.lbSaldoDebe)
        Me.GroupBox3.Controls.Add(Me.btnModificarPartida)
        Me.GroupBox3.Controls.Add(Me.btnAñadirApunte)
        Me.GroupBox3.Controls.Add(Me.lvAsiento)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1073, 253)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'pnEditarPartida
        '
        Me.pnEditarPartida.Controls.Add(Me.lbIdSubCuenta)
        Me.pnEditarPartida.Controls.Add(Me.lbAccionApunte)
        Me.pnEditarPartida.Controls.Add(Me.btnBuscarPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnCancelarPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnAceptarPartida)
        Me.pnEditarPartida.Controls.Add(Me.Label5)
        Me.pnEditarPartida.Controls.Add(Me.Label3)
        Me.pnEditarPartida.Controls.Add(Me.Label2)
        Me.pnEditarPartida.Controls.Add(Me.Label1)
        Me.pnEditarPartida.Controls.Add(Me.Label4)
        Me.pnEditarPartida.Controls.Add(Me.txtModelosAfectados)
        Me.pnEditarPartida.Controls.Add(Me.txtHaber)
        Me.pnEditarPartida.Controls.Add(Me.txtDebe)
        Me.pnEditarPartida.Controls.Add(Me.txtConcepto)
        Me.pnEditarPartida.Controls.Add(Me.txtDescripcionCuenta)
        Me.pnEditarPartida.Controls.Add(Me.txtSubcuenta)
        Me.pnEditarPartida.Location = New System.Drawing.Point(0, 86)
        Me.pnEditarPartida.Name = "pnEditarPartida"
        Me.pnEditarPartida.Size = New System.Drawing.Size(1073, 55)
        Me.pnEditarPartida.TabIndex = 11
        Me.pnEditarPartida.TabStop = False
        Me.pnEditarPartida.Visible = False
        '
        'lbIdSubCuenta
        '
        Me.lbIdSubCuenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubCuenta.Location = New System.Drawing.Point(49, 0)
        Me.lbIdSubCuenta.Name = "lbIdSubCuenta"
        Me.lbIdSubCuenta.Size = New System.Drawing.Size(27, 15)
        Me.lbIdSubCuenta.TabIndex = 2
        Me.lbIdSubCuenta.Visible = False
        '
        'lbAccionApunte
        '
        Me.lbAccionApunte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAccionApunte.Location = New System.Drawing.Point(121, 0)
        Me.lbAccionApunte.Name = "lbAccionApunte"
        Me.lbAccionApunte.Size = New System.Drawing.Size(124, 15)
        Me.lbAccionApunte.TabIndex = 2
        Me.lbAccionApunte.Visible = False
        '
        'btnBuscarPartida
        '
        Me.btnBuscarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarPartida.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarPartida.Location = New System.Drawing.Point(341, 28)
        Me.btnBuscarPartida.Name = "btnBuscarPartida"
        Me.btnBuscarPartida.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarPartida.TabIndex = 19
        Me.btnBuscarPartida.UseVisualStyleBackColor = False
        '
        'btnCancelarPartida
        '
        Me.btnCancelarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarPartida.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarPartida.Location = New System.Drawing.Point(1046, 26)
        Me.btnCancelarPartida.Name = "btnCancelarPartida"
        Me.btnCancelarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnCancelarPartida.TabIndex = 13
        Me.btnCancelarPartida.UseVisualStyleBackColor = False
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptarPartida.Location = New System.Drawing.Point(1023, 26)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarPartida.TabIndex = 12
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(894, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Modelos Afectados"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(799, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Haber"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(704, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Debe"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(365, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Concepto"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(2, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Cuenta"
        '
        'txtModelosAfectados
        '
        Me.txtModelosAfectados.Enabled = False
        Me.txtModelosAfectados.Location = New System.Drawing.Point(897, 28)
        Me.txtModelosAfectados.Name = "txtModelosAfectados"
        Me.txtModelosAfectados.Size = New System.Drawing.Size(121, 20)
        Me.txtModelosAfectados.TabIndex = 11
        Me.txtModelosAfectados.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHaber
        '
        Me.txtHaber.Location = New System.Drawing.Point(802, 28)
        Me.txtHaber.Name = "txtHaber"
        Me.txtHaber.Size = New System.Drawing.Size(89, 20)
        Me.txtHaber.TabIndex = 11
        Me.txtHaber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDebe
        '
        Me.txtDebe.Location = New System.Drawing.Point(707, 28)
        Me.txtDebe.Name = "txtDebe"
        Me.txtDebe.Size = New System.Drawing.Size(89, 20)
        Me.txtDebe.TabIndex = 10
        Me.txtDebe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConcepto
        '
        Me.txtConcepto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtConcepto.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtConcepto.Location = New System.Drawing.Point(367, 28)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(334, 20)
        Me.txtConcepto.TabIndex = 9
        '
        'txtDescripcionCuenta
        '
        Me.txtDescripcionCuenta.Enabled = False
        Me.txtDescripcionCuenta.Location = New System.Drawing.Point(87, 28)
        Me.txtDescripcionCuenta.Name = "txtDescripcionCuenta"
        Me.txtDescripcionCuenta.Size = New System.Drawing.Size(255, 20)
        Me.txtDescripcionCuenta.TabIndex = 7
        '
        'txtSubcuenta
        '
        Me.txtSubcuenta.Location = New System.Drawing.Point(3, 28)
        Me.txtSubcuenta.Name = "txtSubcuenta"
        Me.txtSubcuenta.Size = New System.Drawing.Size(83, 20)
        Me.txtSubcuenta.TabIndex = 6
        '
        'btnEliminarPartida
        '
        Me.btnEliminarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarPartida.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarPartida.Location = New System.Drawing.Point(995, 12)
        Me.btnEliminarPartida.Name = "btnEliminarPartida"
        Me.btnEliminarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarPartida.TabIndex = 2
        Me.btnEliminarPartida.UseVisualStyleBackColor = False
        '
        'lbSaldoDescuadre
        '
        Me.lbSaldoDescuadre.ForeColor = System.Drawing.Color.Red
        Me.lbSaldoDescuadre.Location = New System.Drawing.Point(907, 231)
        Me.lbSaldoDescuadre.Name = "lbSaldoDescuadre"
        Me.lbSaldoDescuadre.Size = New System.Drawing.Size(86, 15)
        Me.lbSaldoDescuadre.TabIndex = 2
        Me.lbSaldoDescuadre.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbSaldoHaber
        '
        Me.lbSaldoHaber.Location = New System.Drawing.Point(817, 231)
        Me.lbSaldoHaber.Name = "lbSaldoHaber"
        Me.lbSaldoHaber.Size = New System.Drawing.Size(89, 15)
        Me.lbSaldoHaber.TabIndex = 2
        Me.lbSaldoHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbSaldoDebe
        '
        Me.lbSaldoDebe.Location = New System.Drawing.Point(725, 231)
        Me.lbSaldoDebe.Name = "lbSaldoDebe"
        Me.lbSaldoDebe.Size = New System.Drawing.Size(89, 15)
        Me.lbSaldoDebe.TabIndex = 2
        Me.lbSaldoDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnModificarPartida
        '
        Me.btnModificarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarPartida.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarPartida.Location = New System.Drawing.Point(1020, 12)
        Me.btnModificarPartida.Name = "btnModificarPartida"
        Me.btnModificarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnModificarPartida.TabIndex = 1
        Me.btnModificarPartida.UseVisualStyleBackColor = False
        '
        'btnAñadirApunte
        '
        Me.btnAñadirApunte.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirApunte.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirApunte.Location = New System.Drawing.Point(1044, 12)
        Me.btnAñadirApunte.Name = "btnAñadirApunte"
        Me.btnAñadirApunte.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirApunte.TabIndex = 0
        Me.btnAñadirApunte.UseVisualStyleBackColor = False
        '
        'lvAsiento
        '
        Me.lvAsiento.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvAsiento.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader6, Me.ColumnHeader3, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader7})
        Me.lvAsiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvAsiento.FullRowSelect = True
        Me.lvAsiento.GridLines = True
        Me.lvAsiento.HideSelection = False
        Me.lvAsiento.Location = New System.Drawing.Point(6, 52)
        Me.lvAsiento.Name = "lvAsiento"
        Me.lvAsiento.Size = New System.Drawing.Size(1061, 178)
        Me.lvAsiento.TabIndex = 60
        Me.lvAsiento.UseCompatibleStateImageBehavior = False
        Me.lvAsiento.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "idcuenta"
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Cuenta"
        Me.ColumnHeader3.Width = 360
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Concepto"
        Me.ColumnHeader2.Width = 360
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Debe"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 90
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Haber"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 90
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Modelos afectados"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 140
        '
        'frmAsientoNominas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1096, 291)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmAsientoNominas"
        Me.ShowInTaskbar = False
        Me.Text = "Asiento Nominas"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.pnEditarPartida.ResumeLayout(False)
        Me.pnEditarPartida.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbidAsiento As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbejercicio As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents pnEditarPartida As System.Windows.Forms.GroupBox
    Friend WithEvents lbIdSubCuenta As System.Windows.Forms.Label
    Friend WithEvents lbAccionApunte As System.Windows.Forms.Label
    Friend WithEvents btnBuscarPartida As System.Windows.Forms.Button
    Friend WithEvents btnCancelarPartida As System.Windows.Forms.Button
    Friend WithEvents btnAceptarPartida As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtHaber As System.Windows.Forms.TextBox
    Friend WithEvents txtDebe As System.Windows.Forms.TextBox
    Friend WithEvents txtConcepto As System.Windows.Forms.TextBox
    Friend WithEvents txtDescripcionCuenta As System.Windows.Forms.TextBox
    Friend WithEvents txtSubcuenta As System.Windows.Forms.TextBox
    Friend WithEvents btnEliminarPartida As System.Windows.Forms.Button
    Friend WithEvents lbSaldoDescuadre As System.Windows.Forms.Label
    Friend WithEvents lbSaldoHaber As System.Windows.Forms.Label
    Friend WithEvents lbSaldoDebe As System.Windows.Forms.Label
    Friend WithEvents btnModificarPartida As System.Windows.Forms.Button
    Friend WithEvents btnAñadirApunte As System.Windows.Forms.Button
    Friend WithEvents lvAsiento As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbIdSujeto As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtModelosAfectados As System.Windows.Forms.TextBox
End Class
