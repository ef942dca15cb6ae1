<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoFacturacionPiezas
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
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbTotaFacturacion = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.chTodos = New System.Windows.Forms.CheckBox()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.idcliente = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cliente = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.total = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.bgwFacturar = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Green
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(10, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(589, 16)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "Autofacturación"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbTotaFacturacion
        '
        Me.lbTotaFacturacion.BackColor = System.Drawing.Color.White
        Me.lbTotaFacturacion.Location = New System.Drawing.Point(481, 604)
        Me.lbTotaFacturacion.Name = "lbTotaFacturacion"
        Me.lbTotaFacturacion.Size = New System.Drawing.Size(91, 16)
        Me.lbTotaFacturacion.TabIndex = 56
        Me.lbTotaFacturacion.Text = "0,00"
        Me.lbTotaFacturacion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(575, 605)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptar.TabIndex = 55
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'chTodos
        '
        Me.chTodos.AutoSize = True
        Me.chTodos.Checked = True
        Me.chTodos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chTodos.Location = New System.Drawing.Point(19, 607)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(56, 17)
        Me.chTodos.TabIndex = 54
        Me.chTodos.Text = "Todos"
        Me.chTodos.UseVisualStyleBackColor = True
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.idcliente, Me.cliente, Me.total})
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(13, 63)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(586, 541)
        Me.lvListado.TabIndex = 53
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'idcliente
        '
        Me.idcliente.Text = ""
        Me.idcliente.Width = 20
        '
        'cliente
        '
        Me.cliente.Text = "Cliente"
        Me.cliente.Width = 450
        '
        'total
        '
        Me.total.Text = "Total"
        Me.total.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.total.Width = 90
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtActividad)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtFecha)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(587, 39)
        Me.GroupBox1.TabIndex = 52
        Me.GroupBox1.TabStop = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(66, 11)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(359, 21)
        Me.txtActividad.TabIndex = 93
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 92
        Me.Label15.Text = "Actividad:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(431, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Fecha factura:"
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(511, 11)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(70, 20)
        Me.txtFecha.TabIndex = 1
        '
        'bgwFacturar
        '
        Me.bgwFacturar.WorkerReportsProgress = True
        Me.bgwFacturar.WorkerSupportsCancellation = True
        '
        'frmAutoFacturacionPiezas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(608, 636)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lbTotaFacturacion)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.chTodos)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAutoFacturacionPiezas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AutoFacturacion"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbTotaFacturacion As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents chTodos As System.Windows.Forms.CheckBox
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents idcliente As System.Windows.Forms.ColumnHeader
    Friend WithEvents cliente As System.Windows.Forms.ColumnHeader
    Friend WithEvents total As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFecha As System.Windows.Forms.TextBox
    Friend WithEvents bgwFacturar As System.ComponentModel.BackgroundWorker
End Class
