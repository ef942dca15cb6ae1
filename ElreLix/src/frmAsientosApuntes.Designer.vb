<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAsientosApuntes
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnConfigurarImportacion = New System.Windows.Forms.Button()
        Me.pnImportacion = New System.Windows.Forms.Panel()
        Me.lbControlImportacion = New System.Windows.Forms.Label()
        Me.btnSaltarImportacion = New System.Windows.Forms.Button()
        Me.btnPararImportacion = New System.Windows.Forms.Button()
        Me.btnPausarImportacion = New System.Windows.Forms.Button()
        Me.btnContinuarImportacion = New System.Windows.Forms.Button()
        Me.pbTiempoImportacion = New System.Windows.Forms.ProgressBar()
        Me.lbIdOrigen = New System.Windows.Forms.Label()
        Me.lbIdSujeto = New System.Windows.Forms.Label()
        Me.lbRecurrenteMensual = New System.Windows.Forms.Label()
        Me.lbidAsiento = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.lbejercicio = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lbUsuario = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnEditarPartida = New System.Windows.Forms.GroupBox()
        Me.lbIdSubCuenta = New System.Windows.Forms.Label()
        Me.lbAccionApunte = New System.Windows.Forms.Label()
        Me.btnBuscarPartida = New System.Windows.Forms.Button()
        Me.btnCancelarPartida = New System.Windows.Forms.Button()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtHaber = New System.Windows.Forms.TextBox()
        Me.txtDebe = New System.Windows.Forms.TextBox()
        Me.txtConcepto = New System.Windows.Forms.TextBox()
        Me.cmsConcepto = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.cmsApunte = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImportarDomiciliaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarFicheroXMLDomiciliaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarFicheroTxtDomiciliaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarFicheroXSLXDomiciliaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImportarPagoNominasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmBusquedaSubcuenta = New System.Windows.Forms.Timer(Me.components)
        Me.bwImportacion = New System.ComponentModel.BackgroundWorker()
        Me.ofdBuscarRuta = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        Me.pnImportacion.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnEditarPartida.SuspendLayout()
        Me.cmsConcepto.SuspendLayout()
        Me.cmsApunte.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnConfigurarImportacion)
        Me.Panel1.Controls.Add(Me.pnImportacion)
        Me.Panel1.Controls.Add(Me.lbIdOrigen)
        Me.Panel1.Controls.Add(Me.lbIdSujeto)
        Me.Panel1.Controls.Add(Me.lbRecurrenteMensual)
        Me.Panel1.Controls.Add(Me.lbidAsiento)
        Me.Panel1.Controls.Add(Me.btnAceptar)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtFecha)
        Me.Panel1.Controls.Add(Me.lbejercicio)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1268, 338)
        Me.Panel1.TabIndex = 0
        '
        'btnConfigurarImportacion
        '
        Me.btnConfigurarImportacion.Image = My.Resources.Resources.cog
        Me.btnConfigurarImportacion.Location = New System.Drawing.Point(1176, 309)
        Me.btnConfigurarImportacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnConfigurarImportacion.Name = "btnConfigurarImportacion"
        Me.btnConfigurarImportacion.Size = New System.Drawing.Size(26, 25)
        Me.btnConfigurarImportacion.TabIndex = 81
        Me.btnConfigurarImportacion.UseVisualStyleBackColor = True
        Me.btnConfigurarImportacion.Visible = False
        '
        'pnImportacion
        '
        Me.pnImportacion.Controls.Add(Me.lbControlImportacion)
        Me.pnImportacion.Controls.Add(Me.btnSaltarImportacion)
        Me.pnImportacion.Controls.Add(Me.btnPararImportacion)
        Me.pnImportacion.Controls.Add(Me.btnPausarImportacion)
        Me.pnImportacion.Controls.Add(Me.btnContinuarImportacion)
        Me.pnImportacion.Controls.Add(Me.pbTiempoImportacion)
        Me.pnImportacion.Location = New System.Drawing.Point(15, 313)
        Me.pnImportacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnImportacion.Name = "pnImportacion"
        Me.pnImportacion.Size = New System.Drawing.Size(1162, 23)
        Me.pnImportacion.TabIndex = 80
        Me.pnImportacion.Visible = False
        '
        'lbControlImportacion
        '
        Me.lbControlImportacion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbControlImportacion.Location = New System.Drawing.Point(1119, 3)
        Me.lbControlImportacion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbControlImportacion.Name = "lbControlImportacion"
        Me.lbControlImportacion.Size = New System.Drawing.Size(21, 18)
        Me.lbControlImportacion.TabIndex = 81
        Me.lbControlImportacion.Visible = False
        '
        'btnSaltarImportacion
        '
        Me.btnSaltarImportacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 3.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaltarImportacion.Image = My.Resources.Resources.saltar_12
        Me.btnSaltarImportacion.Location = New System.Drawing.Point(70, -1)
        Me.btnSaltarImportacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnSaltarImportacion.Name = "btnSaltarImportacion"
        Me.btnSaltarImportacion.Size = New System.Drawing.Size(23, 23)
        Me.btnSaltarImportacion.TabIndex = 80
        Me.btnSaltarImportacion.UseVisualStyleBackColor = True
        '
        'btnPararImportacion
        '
        Me.btnPararImportacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 3.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPararImportacion.Image = My.Resources.Resources.stop_12
        Me.btnPararImportacion.Location = New System.Drawing.Point(47, -1)
        Me.btnPararImportacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnPararImportacion.Name = "btnPararImportacion"
        Me.btnPararImportacion.Size = New System.Drawing.Size(23, 23)
        Me.btnPararImportacion.TabIndex = 80
        Me.btnPararImportacion.UseVisualStyleBackColor = True
        '
        'btnPausarImportacion
        '
        Me.btnPausarImportacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 3.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPausarImportacion.Image = My.Resources.Resources.pausa_12
        Me.btnPausarImportacion.Location = New System.Drawing.Point(22, -1)
        Me.btnPausarImportacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnPausarImportacion.Name = "btnPausarImportacion"
        Me.btnPausarImportacion.Size = New System.Drawing.Size(23, 23)
        Me.btnPausarImportacion.TabIndex = 80
        Me.btnPausarImportacion.UseVisualStyleBackColor = True
        '
        'btnContinuarImportacion
        '
        Me.btnContinuarImportacion.Enabled = False
        Me.btnContinuarImportacion.Font = New System.Drawing.Font("Microsoft Sans Serif", 3.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContinuarImportacion.Image = My.Resources.Resources.media_playback_start_7
        Me.btnContinuarImportacion.Location = New System.Drawing.Point(-1, -1)
        Me.btnContinuarImportacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnContinuarImportacion.Name = "btnContinuarImportacion"
        Me.btnContinuarImportacion.Size = New System.Drawing.Size(23, 23)
        Me.btnContinuarImportacion.TabIndex = 80
        Me.btnContinuarImportacion.UseVisualStyleBackColor = True
        '
        'pbTiempoImportacion
        '
        Me.pbTiempoImportacion.ForeColor = System.Drawing.Color.Red
        Me.pbTiempoImportacion.Location = New System.Drawing.Point(100, 7)
        Me.pbTiempoImportacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pbTiempoImportacion.Name = "pbTiempoImportacion"
        Me.pbTiempoImportacion.Size = New System.Drawing.Size(1055, 9)
        Me.pbTiempoImportacion.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbTiempoImportacion.TabIndex = 79
        '
        'lbIdOrigen
        '
        Me.lbIdOrigen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdOrigen.Location = New System.Drawing.Point(476, 10)
        Me.lbIdOrigen.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbIdOrigen.Name = "lbIdOrigen"
        Me.lbIdOrigen.Size = New System.Drawing.Size(31, 17)
        Me.lbIdOrigen.TabIndex = 2
        Me.lbIdOrigen.Text = "0"
        Me.lbIdOrigen.Visible = False
        '
        'lbIdSujeto
        '
        Me.lbIdSujeto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSujeto.Location = New System.Drawing.Point(438, 10)
        Me.lbIdSujeto.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbIdSujeto.Name = "lbIdSujeto"
        Me.lbIdSujeto.Size = New System.Drawing.Size(31, 17)
        Me.lbIdSujeto.TabIndex = 2
        Me.lbIdSujeto.Visible = False
        '
        'lbRecurrenteMensual
        '
        Me.lbRecurrenteMensual.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRecurrenteMensual.Location = New System.Drawing.Point(514, 10)
        Me.lbRecurrenteMensual.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbRecurrenteMensual.Name = "lbRecurrenteMensual"
        Me.lbRecurrenteMensual.Size = New System.Drawing.Size(31, 17)
        Me.lbRecurrenteMensual.TabIndex = 2
        Me.lbRecurrenteMensual.Text = "0"
        Me.lbRecurrenteMensual.Visible = False
        '
        'lbidAsiento
        '
        Me.lbidAsiento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbidAsiento.Location = New System.Drawing.Point(399, 10)
        Me.lbidAsiento.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbidAsiento.Name = "lbidAsiento"
        Me.lbidAsiento.Size = New System.Drawing.Size(31, 17)
        Me.lbidAsiento.TabIndex = 2
        Me.lbidAsiento.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(1233, 301)
        Me.btnAceptar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(31, 31)
        Me.btnAceptar.TabIndex = 5
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(1130, 3)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 15)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Fecha:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(1177, 0)
        Me.txtFecha.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(40, 23)
        Me.txtFecha.TabIndex = 0
        '
        'lbejercicio
        '
        Me.lbejercicio.AutoSize = True
        Me.lbejercicio.Location = New System.Drawing.Point(1217, 3)
        Me.lbejercicio.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbejercicio.Name = "lbejercicio"
        Me.lbejercicio.Size = New System.Drawing.Size(0, 15)
        Me.lbejercicio.TabIndex = 7
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lbUsuario)
        Me.GroupBox3.Controls.Add(Me.Panel2)
        Me.GroupBox3.Controls.Add(Me.pnEditarPartida)
        Me.GroupBox3.Controls.Add(Me.btnEliminarPartida)
        Me.GroupBox3.Controls.Add(Me.lbSaldoDescuadre)
        Me.GroupBox3.Controls.Add(Me.lbSaldoHaber)
        Me.GroupBox3.Controls.Add(Me.lbSaldoDebe)
        Me.GroupBox3.Controls.Add(Me.btnModificarPartida)
        Me.GroupBox3.Controls.Add(Me.btnAñadirApunte)
        Me.GroupBox3.Controls.Add(Me.lvAsiento)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 22)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.GroupBox3.Size = New System.Drawing.Size(1252, 292)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        '
        'lbUsuario
        '
        Me.lbUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUsuario.ForeColor = System.Drawing.Color.Blue
        Me.lbUsuario.Location = New System.Drawing.Point(1160, 270)
        Me.lbUsuario.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbUsuario.Name = "lbUsuario"
        Me.lbUsuario.Size = New System.Drawing.Size(84, 12)
        Me.lbUsuario.TabIndex = 79
        Me.lbUsuario.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Blue
        Me.Panel2.Location = New System.Drawing.Point(5, 267)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1239, 2)
        Me.Panel2.TabIndex = 61
        '
        'pnEditarPartida
        '
        Me.pnEditarPartida.Controls.Add(Me.lbIdSubCuenta)
        Me.pnEditarPartida.Controls.Add(Me.lbAccionApunte)
        Me.pnEditarPartida.Controls.Add(Me.btnBuscarPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnCancelarPartida)
        Me.pnEditarPartida.Controls.Add(Me.btnAceptarPartida)
        Me.pnEditarPartida.Controls.Add(Me.Label3)
        Me.pnEditarPartida.Controls.Add(Me.Label2)
        Me.pnEditarPartida.Controls.Add(Me.Label1)
        Me.pnEditarPartida.Controls.Add(Me.Label4)
        Me.pnEditarPartida.Controls.Add(Me.txtHaber)
        Me.pnEditarPartida.Controls.Add(Me.txtDebe)
        Me.pnEditarPartida.Controls.Add(Me.txtConcepto)
        Me.pnEditarPartida.Controls.Add(Me.txtDescripcionCuenta)
        Me.pnEditarPartida.Controls.Add(Me.txtSubcuenta)
        Me.pnEditarPartida.Location = New System.Drawing.Point(0, 99)
        Me.pnEditarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnEditarPartida.Name = "pnEditarPartida"
        Me.pnEditarPartida.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.pnEditarPartida.Size = New System.Drawing.Size(1252, 63)
        Me.pnEditarPartida.TabIndex = 11
        Me.pnEditarPartida.TabStop = False
        Me.pnEditarPartida.Visible = False
        '
        'lbIdSubCuenta
        '
        Me.lbIdSubCuenta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubCuenta.Location = New System.Drawing.Point(50, 12)
        Me.lbIdSubCuenta.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbIdSubCuenta.Name = "lbIdSubCuenta"
        Me.lbIdSubCuenta.Size = New System.Drawing.Size(31, 17)
        Me.lbIdSubCuenta.TabIndex = 2
        Me.lbIdSubCuenta.Visible = False
        '
        'lbAccionApunte
        '
        Me.lbAccionApunte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAccionApunte.Location = New System.Drawing.Point(149, 8)
        Me.lbAccionApunte.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbAccionApunte.Name = "lbAccionApunte"
        Me.lbAccionApunte.Size = New System.Drawing.Size(144, 17)
        Me.lbAccionApunte.TabIndex = 2
        Me.lbAccionApunte.Visible = False
        '
        'btnBuscarPartida
        '
        Me.btnBuscarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarPartida.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarPartida.Location = New System.Drawing.Point(398, 32)
        Me.btnBuscarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnBuscarPartida.Name = "btnBuscarPartida"
        Me.btnBuscarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnBuscarPartida.TabIndex = 19
        Me.btnBuscarPartida.UseVisualStyleBackColor = False
        '
        'btnCancelarPartida
        '
        Me.btnCancelarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarPartida.Image = My.Resources.Resources.dialog_cancel_5
        Me.btnCancelarPartida.Location = New System.Drawing.Point(1220, 30)
        Me.btnCancelarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnCancelarPartida.Name = "btnCancelarPartida"
        Me.btnCancelarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnCancelarPartida.TabIndex = 13
        Me.btnCancelarPartida.UseVisualStyleBackColor = False
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptarPartida.Location = New System.Drawing.Point(1194, 30)
        Me.btnAceptarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptarPartida.TabIndex = 12
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(953, 8)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 15)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Haber"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(842, 10)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 15)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Debe"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(424, 8)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 15)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Concepto"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(2, 10)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 15)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Cuenta"
        '
        'txtHaber
        '
        Me.txtHaber.Location = New System.Drawing.Point(958, 32)
        Me.txtHaber.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtHaber.Name = "txtHaber"
        Me.txtHaber.Size = New System.Drawing.Size(103, 23)
        Me.txtHaber.TabIndex = 11
        Me.txtHaber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDebe
        '
        Me.txtDebe.Location = New System.Drawing.Point(847, 32)
        Me.txtDebe.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtDebe.Name = "txtDebe"
        Me.txtDebe.Size = New System.Drawing.Size(103, 23)
        Me.txtDebe.TabIndex = 10
        Me.txtDebe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConcepto
        '
        Me.txtConcepto.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtConcepto.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtConcepto.ContextMenuStrip = Me.cmsConcepto
        Me.txtConcepto.Location = New System.Drawing.Point(428, 32)
        Me.txtConcepto.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtConcepto.Name = "txtConcepto"
        Me.txtConcepto.Size = New System.Drawing.Size(411, 23)
        Me.txtConcepto.TabIndex = 9
        '
        'cmsConcepto
        '
        Me.cmsConcepto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem})
        Me.cmsConcepto.Name = "cmsConcepto"
        Me.cmsConcepto.Size = New System.Drawing.Size(304, 26)
        '
        'AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem
        '
        Me.AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem.Name = "AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem"
        Me.AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem.Text = "Asociar seleccion a subcuenta seleccionada"
        '
        'txtDescripcionCuenta
        '
        Me.txtDescripcionCuenta.Enabled = False
        Me.txtDescripcionCuenta.Location = New System.Drawing.Point(102, 32)
        Me.txtDescripcionCuenta.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtDescripcionCuenta.Name = "txtDescripcionCuenta"
        Me.txtDescripcionCuenta.Size = New System.Drawing.Size(297, 23)
        Me.txtDescripcionCuenta.TabIndex = 7
        '
        'txtSubcuenta
        '
        Me.txtSubcuenta.Location = New System.Drawing.Point(4, 32)
        Me.txtSubcuenta.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtSubcuenta.Name = "txtSubcuenta"
        Me.txtSubcuenta.Size = New System.Drawing.Size(96, 23)
        Me.txtSubcuenta.TabIndex = 6
        '
        'btnEliminarPartida
        '
        Me.btnEliminarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarPartida.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarPartida.Location = New System.Drawing.Point(1161, 14)
        Me.btnEliminarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnEliminarPartida.Name = "btnEliminarPartida"
        Me.btnEliminarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnEliminarPartida.TabIndex = 2
        Me.btnEliminarPartida.UseVisualStyleBackColor = False
        '
        'lbSaldoDescuadre
        '
        Me.lbSaldoDescuadre.ForeColor = System.Drawing.Color.Red
        Me.lbSaldoDescuadre.Location = New System.Drawing.Point(1059, 271)
        Me.lbSaldoDescuadre.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbSaldoDescuadre.Name = "lbSaldoDescuadre"
        Me.lbSaldoDescuadre.Size = New System.Drawing.Size(100, 17)
        Me.lbSaldoDescuadre.TabIndex = 2
        Me.lbSaldoDescuadre.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbSaldoHaber
        '
        Me.lbSaldoHaber.Location = New System.Drawing.Point(950, 271)
        Me.lbSaldoHaber.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbSaldoHaber.Name = "lbSaldoHaber"
        Me.lbSaldoHaber.Size = New System.Drawing.Size(104, 17)
        Me.lbSaldoHaber.TabIndex = 2
        Me.lbSaldoHaber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbSaldoDebe
        '
        Me.lbSaldoDebe.Location = New System.Drawing.Point(842, 271)
        Me.lbSaldoDebe.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbSaldoDebe.Name = "lbSaldoDebe"
        Me.lbSaldoDebe.Size = New System.Drawing.Size(104, 17)
        Me.lbSaldoDebe.TabIndex = 2
        Me.lbSaldoDebe.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnModificarPartida
        '
        Me.btnModificarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificarPartida.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificarPartida.Location = New System.Drawing.Point(1190, 14)
        Me.btnModificarPartida.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnModificarPartida.Name = "btnModificarPartida"
        Me.btnModificarPartida.Size = New System.Drawing.Size(27, 27)
        Me.btnModificarPartida.TabIndex = 1
        Me.btnModificarPartida.UseVisualStyleBackColor = False
        '
        'btnAñadirApunte
        '
        Me.btnAñadirApunte.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirApunte.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirApunte.Location = New System.Drawing.Point(1218, 14)
        Me.btnAñadirApunte.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnAñadirApunte.Name = "btnAñadirApunte"
        Me.btnAñadirApunte.Size = New System.Drawing.Size(27, 27)
        Me.btnAñadirApunte.TabIndex = 0
        Me.btnAñadirApunte.UseVisualStyleBackColor = False
        '
        'lvAsiento
        '
        Me.lvAsiento.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvAsiento.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader6, Me.ColumnHeader3, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader7})
        Me.lvAsiento.ContextMenuStrip = Me.cmsApunte
        Me.lvAsiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvAsiento.FullRowSelect = True
        Me.lvAsiento.GridLines = True
        Me.lvAsiento.Location = New System.Drawing.Point(7, 60)
        Me.lvAsiento.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.lvAsiento.Name = "lvAsiento"
        Me.lvAsiento.Size = New System.Drawing.Size(1238, 205)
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
        Me.ColumnHeader7.Text = "idCotejo"
        Me.ColumnHeader7.Width = 0
        '
        'cmsApunte
        '
        Me.cmsApunte.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportarDomiciliaciónToolStripMenuItem, Me.ImportarFicheroXMLDomiciliaciónToolStripMenuItem, Me.ImportarFicheroTxtDomiciliaciónToolStripMenuItem, Me.ImportarFicheroXSLXDomiciliaciónToolStripMenuItem, Me.ToolStripSeparator1, Me.ImportarPagoNominasToolStripMenuItem})
        Me.cmsApunte.Name = "cmsApunte"
        Me.cmsApunte.Size = New System.Drawing.Size(265, 120)
        '
        'ImportarDomiciliaciónToolStripMenuItem
        '
        Me.ImportarDomiciliaciónToolStripMenuItem.Name = "ImportarDomiciliaciónToolStripMenuItem"
        Me.ImportarDomiciliaciónToolStripMenuItem.Size = New System.Drawing.Size(264, 22)
        Me.ImportarDomiciliaciónToolStripMenuItem.Text = "Importar domiciliación"
        '
        'ImportarFicheroXMLDomiciliaciónToolStripMenuItem
        '
        Me.ImportarFicheroXMLDomiciliaciónToolStripMenuItem.Name = "ImportarFicheroXMLDomiciliaciónToolStripMenuItem"
        Me.ImportarFicheroXMLDomiciliaciónToolStripMenuItem.Size = New System.Drawing.Size(264, 22)
        Me.ImportarFicheroXMLDomiciliaciónToolStripMenuItem.Text = "Importar fichero XML domiciliación"
        '
        'ImportarFicheroTxtDomiciliaciónToolStripMenuItem
        '
        Me.ImportarFicheroTxtDomiciliaciónToolStripMenuItem.Name = "ImportarFicheroTxtDomiciliaciónToolStripMenuItem"
        Me.ImportarFicheroTxtDomiciliaciónToolStripMenuItem.Size = New System.Drawing.Size(264, 22)
        Me.ImportarFicheroTxtDomiciliaciónToolStripMenuItem.Text = "Importar fichero TXT domiciliación"
        '
        'ImportarFicheroXSLXDomiciliaciónToolStripMenuItem
        '
        Me.ImportarFicheroXSLXDomiciliaciónToolStripMenuItem.Name = "ImportarFicheroXSLXDomiciliaciónToolStripMenuItem"
        Me.ImportarFicheroXSLXDomiciliaciónToolStripMenuItem.Size = New System.Drawing.Size(264, 22)
        Me.ImportarFicheroXSLXDomiciliaciónToolStripMenuItem.Text = "Importar fichero XSLX domiciliación"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(261, 6)
        '
        'ImportarPagoNominasToolStripMenuItem
        '
        Me.ImportarPagoNominasToolStripMenuItem.Name = "ImportarPagoNominasToolStripMenuItem"
        Me.ImportarPagoNominasToolStripMenuItem.Size = New System.Drawing.Size(264, 22)
        Me.ImportarPagoNominasToolStripMenuItem.Text = "Importar pago nominas"
        '
        'tmBusquedaSubcuenta
        '
        '
        'bwImportacion
        '
        Me.bwImportacion.WorkerReportsProgress = True
        Me.bwImportacion.WorkerSupportsCancellation = True
        '
        'ofdBuscarRuta
        '
        Me.ofdBuscarRuta.FileName = "OpenFileDialog1"
        '
        'frmAsientosApuntes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1278, 337)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.Name = "frmAsientosApuntes"
        Me.ShowInTaskbar = False
        Me.Text = "frmAsientosApuntes"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnImportacion.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.pnEditarPartida.ResumeLayout(False)
        Me.pnEditarPartida.PerformLayout()
        Me.cmsConcepto.ResumeLayout(False)
        Me.cmsApunte.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents lbidAsiento As System.Windows.Forms.Label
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
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tmBusquedaSubcuenta As System.Windows.Forms.Timer
    Friend WithEvents lbIdSujeto As System.Windows.Forms.Label
    Friend WithEvents pnImportacion As System.Windows.Forms.Panel
    Friend WithEvents btnSaltarImportacion As System.Windows.Forms.Button
    Friend WithEvents btnPararImportacion As System.Windows.Forms.Button
    Friend WithEvents btnPausarImportacion As System.Windows.Forms.Button
    Friend WithEvents btnContinuarImportacion As System.Windows.Forms.Button
    Friend WithEvents pbTiempoImportacion As System.Windows.Forms.ProgressBar
    Friend WithEvents bwImportacion As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmsConcepto As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AsociarSeleccionASubcuentaSeleccionadaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbIdOrigen As System.Windows.Forms.Label
    Friend WithEvents btnConfigurarImportacion As System.Windows.Forms.Button
    Friend WithEvents lbControlImportacion As System.Windows.Forms.Label
    Friend WithEvents cmsApunte As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ImportarFicheroXMLDomiciliaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofdBuscarRuta As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ImportarFicheroTxtDomiciliaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarDomiciliaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportarFicheroXSLXDomiciliaciónToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbRecurrenteMensual As Label
    Friend WithEvents lbUsuario As Label
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ImportarPagoNominasToolStripMenuItem As ToolStripMenuItem
End Class
