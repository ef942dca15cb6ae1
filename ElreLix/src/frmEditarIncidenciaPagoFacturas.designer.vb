<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class frmEditarIncidenciaPagoFacturas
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
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnBuscarSiguiente = New System.Windows.Forms.Button()
        Me.txtBuscarProveedor = New System.Windows.Forms.TextBox()
        Me.txtBuscarImporte = New System.Windows.Forms.TextBox()
        Me.txtBuscarNumero = New System.Windows.Forms.TextBox()
        Me.txtBuscarFecha = New System.Windows.Forms.TextBox()
        Me.lbTotalFacturas = New System.Windows.Forms.Label()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lvFacturas = New System.Windows.Forms.ListView()
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbTotalIncidencia = New System.Windows.Forms.Label()
        Me.lbFecha = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lvIncidencia = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsIncidencia = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnEditarImporteIncidencia = New System.Windows.Forms.ToolStripMenuItem()
        Me.lbNotas = New System.Windows.Forms.Label()
        Me.lbConcepto = New System.Windows.Forms.Label()
        Me.lbIdSubcuentaTesoreria = New System.Windows.Forms.Label()
        Me.lbId = New System.Windows.Forms.Label()
        Me.lbImporteOrigen = New System.Windows.Forms.Label()
        Me.lbImporte = New System.Windows.Forms.Label()
        Me.btnIncidencia = New System.Windows.Forms.Button()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.cmsIncidencia.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Red
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(5, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(1204, 16)
        Me.Label7.TabIndex = 122
        Me.Label7.Text = "Incidencias en pago de facturas"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnBuscarSiguiente)
        Me.GroupBox2.Controls.Add(Me.txtBuscarProveedor)
        Me.GroupBox2.Controls.Add(Me.txtBuscarImporte)
        Me.GroupBox2.Controls.Add(Me.txtBuscarNumero)
        Me.GroupBox2.Controls.Add(Me.txtBuscarFecha)
        Me.GroupBox2.Controls.Add(Me.lbTotalFacturas)
        Me.GroupBox2.Controls.Add(Me.txtActividad)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.lvFacturas)
        Me.GroupBox2.Location = New System.Drawing.Point(611, 22)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(598, 537)
        Me.GroupBox2.TabIndex = 120
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Facturas pendientes"
        '
        'btnBuscarSiguiente
        '
        Me.btnBuscarSiguiente.Image = My.Resources.Resources.arrow_right_double_2
        Me.btnBuscarSiguiente.Location = New System.Drawing.Point(567, 43)
        Me.btnBuscarSiguiente.Name = "btnBuscarSiguiente"
        Me.btnBuscarSiguiente.Size = New System.Drawing.Size(25, 22)
        Me.btnBuscarSiguiente.TabIndex = 102
        Me.btnBuscarSiguiente.UseVisualStyleBackColor = True
        '
        'txtBuscarProveedor
        '
        Me.txtBuscarProveedor.Location = New System.Drawing.Point(187, 44)
        Me.txtBuscarProveedor.Name = "txtBuscarProveedor"
        Me.txtBuscarProveedor.Size = New System.Drawing.Size(298, 20)
        Me.txtBuscarProveedor.TabIndex = 101
        '
        'txtBuscarImporte
        '
        Me.txtBuscarImporte.Location = New System.Drawing.Point(486, 44)
        Me.txtBuscarImporte.Name = "txtBuscarImporte"
        Me.txtBuscarImporte.Size = New System.Drawing.Size(80, 20)
        Me.txtBuscarImporte.TabIndex = 101
        Me.txtBuscarImporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBuscarNumero
        '
        Me.txtBuscarNumero.Location = New System.Drawing.Point(89, 44)
        Me.txtBuscarNumero.Name = "txtBuscarNumero"
        Me.txtBuscarNumero.Size = New System.Drawing.Size(97, 20)
        Me.txtBuscarNumero.TabIndex = 101
        '
        'txtBuscarFecha
        '
        Me.txtBuscarFecha.Location = New System.Drawing.Point(6, 44)
        Me.txtBuscarFecha.Name = "txtBuscarFecha"
        Me.txtBuscarFecha.Size = New System.Drawing.Size(82, 20)
        Me.txtBuscarFecha.TabIndex = 101
        '
        'lbTotalFacturas
        '
        Me.lbTotalFacturas.Location = New System.Drawing.Point(497, 504)
        Me.lbTotalFacturas.Name = "lbTotalFacturas"
        Me.lbTotalFacturas.Size = New System.Drawing.Size(71, 15)
        Me.lbTotalFacturas.TabIndex = 70
        Me.lbTotalFacturas.Text = "0,00"
        Me.lbTotalFacturas.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(66, 19)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(526, 21)
        Me.txtActividad.TabIndex = 100
        Me.txtActividad.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 99
        Me.Label15.Text = "Actividad:"
        '
        'lvFacturas
        '
        Me.lvFacturas.CheckBoxes = True
        Me.lvFacturas.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11})
        Me.lvFacturas.FullRowSelect = True
        Me.lvFacturas.GridLines = True
        Me.lvFacturas.HideSelection = False
        Me.lvFacturas.Location = New System.Drawing.Point(6, 65)
        Me.lvFacturas.Name = "lvFacturas"
        Me.lvFacturas.Size = New System.Drawing.Size(586, 435)
        Me.lvFacturas.TabIndex = 67
        Me.lvFacturas.UseCompatibleStateImageBehavior = False
        Me.lvFacturas.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = ""
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Fecha"
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Num."
        Me.ColumnHeader8.Width = 100
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Cliente"
        Me.ColumnHeader9.Width = 300
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Importe"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 80
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "idSubcuenta"
        Me.ColumnHeader11.Width = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbTotalIncidencia)
        Me.GroupBox1.Controls.Add(Me.lbFecha)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.lvIncidencia)
        Me.GroupBox1.Controls.Add(Me.lbNotas)
        Me.GroupBox1.Controls.Add(Me.lbConcepto)
        Me.GroupBox1.Controls.Add(Me.lbIdSubcuentaTesoreria)
        Me.GroupBox1.Controls.Add(Me.lbId)
        Me.GroupBox1.Controls.Add(Me.lbImporteOrigen)
        Me.GroupBox1.Controls.Add(Me.lbImporte)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 22)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(598, 537)
        Me.GroupBox1.TabIndex = 121
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Incidencia"
        '
        'lbTotalIncidencia
        '
        Me.lbTotalIncidencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalIncidencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbTotalIncidencia.Location = New System.Drawing.Point(492, 504)
        Me.lbTotalIncidencia.Name = "lbTotalIncidencia"
        Me.lbTotalIncidencia.Size = New System.Drawing.Size(71, 15)
        Me.lbTotalIncidencia.TabIndex = 70
        Me.lbTotalIncidencia.Text = "0,00"
        Me.lbTotalIncidencia.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbFecha
        '
        Me.lbFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFecha.ForeColor = System.Drawing.Color.Red
        Me.lbFecha.Location = New System.Drawing.Point(6, 16)
        Me.lbFecha.Name = "lbFecha"
        Me.lbFecha.Size = New System.Drawing.Size(74, 16)
        Me.lbFecha.TabIndex = 68
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(6, 40)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(586, 2)
        Me.Panel1.TabIndex = 69
        '
        'lvIncidencia
        '
        Me.lvIncidencia.CheckBoxes = True
        Me.lvIncidencia.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader12})
        Me.lvIncidencia.ContextMenuStrip = Me.cmsIncidencia
        Me.lvIncidencia.FullRowSelect = True
        Me.lvIncidencia.GridLines = True
        Me.lvIncidencia.HideSelection = False
        Me.lvIncidencia.Location = New System.Drawing.Point(6, 65)
        Me.lvIncidencia.Name = "lvIncidencia"
        Me.lvIncidencia.Size = New System.Drawing.Size(586, 435)
        Me.lvIncidencia.TabIndex = 67
        Me.lvIncidencia.UseCompatibleStateImageBehavior = False
        Me.lvIncidencia.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Fecha"
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Num."
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Cliente"
        Me.ColumnHeader4.Width = 300
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Importe"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "idSubcuenta"
        Me.ColumnHeader12.Width = 0
        '
        'cmsIncidencia
        '
        Me.cmsIncidencia.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnEditarImporteIncidencia})
        Me.cmsIncidencia.Name = "cmsIncidencia"
        Me.cmsIncidencia.Size = New System.Drawing.Size(150, 26)
        '
        'btnEditarImporteIncidencia
        '
        Me.btnEditarImporteIncidencia.Name = "btnEditarImporteIncidencia"
        Me.btnEditarImporteIncidencia.Size = New System.Drawing.Size(149, 22)
        Me.btnEditarImporteIncidencia.Text = "Editar importe"
        '
        'lbNotas
        '
        Me.lbNotas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNotas.Location = New System.Drawing.Point(6, 44)
        Me.lbNotas.Name = "lbNotas"
        Me.lbNotas.Size = New System.Drawing.Size(488, 18)
        Me.lbNotas.TabIndex = 68
        '
        'lbConcepto
        '
        Me.lbConcepto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbConcepto.ForeColor = System.Drawing.Color.Red
        Me.lbConcepto.Location = New System.Drawing.Point(86, 16)
        Me.lbConcepto.Name = "lbConcepto"
        Me.lbConcepto.Size = New System.Drawing.Size(405, 24)
        Me.lbConcepto.TabIndex = 68
        '
        'lbIdSubcuentaTesoreria
        '
        Me.lbIdSubcuentaTesoreria.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubcuentaTesoreria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbIdSubcuentaTesoreria.Location = New System.Drawing.Point(51, 504)
        Me.lbIdSubcuentaTesoreria.Name = "lbIdSubcuentaTesoreria"
        Me.lbIdSubcuentaTesoreria.Size = New System.Drawing.Size(29, 16)
        Me.lbIdSubcuentaTesoreria.TabIndex = 68
        Me.lbIdSubcuentaTesoreria.Visible = False
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbId.Location = New System.Drawing.Point(6, 503)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(29, 16)
        Me.lbId.TabIndex = 68
        Me.lbId.Visible = False
        '
        'lbImporteOrigen
        '
        Me.lbImporteOrigen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImporteOrigen.ForeColor = System.Drawing.Color.Red
        Me.lbImporteOrigen.Location = New System.Drawing.Point(503, 16)
        Me.lbImporteOrigen.Name = "lbImporteOrigen"
        Me.lbImporteOrigen.Size = New System.Drawing.Size(74, 16)
        Me.lbImporteOrigen.TabIndex = 68
        Me.lbImporteOrigen.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbImporte
        '
        Me.lbImporte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImporte.ForeColor = System.Drawing.Color.Red
        Me.lbImporte.Location = New System.Drawing.Point(503, 45)
        Me.lbImporte.Name = "lbImporte"
        Me.lbImporte.Size = New System.Drawing.Size(74, 16)
        Me.lbImporte.TabIndex = 68
        Me.lbImporte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnIncidencia
        '
        Me.btnIncidencia.Image = My.Resources.Resources.comment_delete
        Me.btnIncidencia.Location = New System.Drawing.Point(1180, 0)
        Me.btnIncidencia.Name = "btnIncidencia"
        Me.btnIncidencia.Size = New System.Drawing.Size(25, 25)
        Me.btnIncidencia.TabIndex = 124
        Me.btnIncidencia.UseVisualStyleBackColor = True
        Me.btnIncidencia.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(1185, 534)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(29, 29)
        Me.btnAceptar.TabIndex = 123
        Me.btnAceptar.UseVisualStyleBackColor = False
        Me.btnAceptar.Visible = False
        '
        'frmEditarIncidenciaPagoFacturas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1218, 567)
        Me.Controls.Add(Me.btnIncidencia)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarIncidenciaPagoFacturas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Pago Facturas"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.cmsIncidencia.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnBuscarSiguiente As System.Windows.Forms.Button
    Friend WithEvents txtBuscarProveedor As System.Windows.Forms.TextBox
    Friend WithEvents txtBuscarImporte As System.Windows.Forms.TextBox
    Friend WithEvents txtBuscarNumero As System.Windows.Forms.TextBox
    Friend WithEvents txtBuscarFecha As System.Windows.Forms.TextBox
    Friend WithEvents lbTotalFacturas As System.Windows.Forms.Label
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lvFacturas As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbTotalIncidencia As System.Windows.Forms.Label
    Friend WithEvents lbFecha As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lvIncidencia As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbNotas As System.Windows.Forms.Label
    Friend WithEvents lbConcepto As System.Windows.Forms.Label
    Friend WithEvents lbId As System.Windows.Forms.Label
    Friend WithEvents lbImporteOrigen As System.Windows.Forms.Label
    Friend WithEvents lbImporte As System.Windows.Forms.Label
    Friend WithEvents cmsIncidencia As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btnEditarImporteIncidencia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnIncidencia As System.Windows.Forms.Button
    Friend WithEvents lbIdSubcuentaTesoreria As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
End Class
