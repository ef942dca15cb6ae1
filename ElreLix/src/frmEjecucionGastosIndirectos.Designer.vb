<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEjecucionGastosIndirectos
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
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.gb3 = New System.Windows.Forms.GroupBox()
        Me.btnGenerarGastos = New System.Windows.Forms.Button()
        Me.txtTotalCoste = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.udDias = New System.Windows.Forms.NumericUpDown()
        Me.lvGastos = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.btnModificar = New System.Windows.Forms.Button()
        Me.btnAñadir = New System.Windows.Forms.Button()
        Me.lbIdProyecto = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.gb3.SuspendLayout()
        CType(Me.udDias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(932, 364)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 25)
        Me.btnAceptar.TabIndex = 112
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'gb3
        '
        Me.gb3.Controls.Add(Me.btnGenerarGastos)
        Me.gb3.Controls.Add(Me.txtTotalCoste)
        Me.gb3.Controls.Add(Me.Label2)
        Me.gb3.Controls.Add(Me.Label1)
        Me.gb3.Controls.Add(Me.udDias)
        Me.gb3.Controls.Add(Me.lvGastos)
        Me.gb3.Controls.Add(Me.btnEliminar)
        Me.gb3.Controls.Add(Me.btnModificar)
        Me.gb3.Controls.Add(Me.btnAñadir)
        Me.gb3.Location = New System.Drawing.Point(10, 24)
        Me.gb3.Name = "gb3"
        Me.gb3.Size = New System.Drawing.Size(945, 360)
        Me.gb3.TabIndex = 111
        Me.gb3.TabStop = False
        '
        'btnGenerarGastos
        '
        Me.btnGenerarGastos.BackColor = System.Drawing.SystemColors.Control
        Me.btnGenerarGastos.Image = My.Resources.Resources.application_put
        Me.btnGenerarGastos.Location = New System.Drawing.Point(817, 12)
        Me.btnGenerarGastos.Name = "btnGenerarGastos"
        Me.btnGenerarGastos.Size = New System.Drawing.Size(23, 23)
        Me.btnGenerarGastos.TabIndex = 22
        Me.btnGenerarGastos.UseVisualStyleBackColor = False
        '
        'txtTotalCoste
        '
        Me.txtTotalCoste.Location = New System.Drawing.Point(817, 332)
        Me.txtTotalCoste.Name = "txtTotalCoste"
        Me.txtTotalCoste.ReadOnly = True
        Me.txtTotalCoste.Size = New System.Drawing.Size(96, 20)
        Me.txtTotalCoste.TabIndex = 21
        Me.txtTotalCoste.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(743, 335)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Total costes:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Numero de dias:"
        '
        'udDias
        '
        Me.udDias.Location = New System.Drawing.Point(96, 15)
        Me.udDias.Name = "udDias"
        Me.udDias.Size = New System.Drawing.Size(66, 20)
        Me.udDias.TabIndex = 19
        Me.udDias.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lvGastos
        '
        Me.lvGastos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader5, Me.ColumnHeader3, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lvGastos.FullRowSelect = True
        Me.lvGastos.GridLines = True
        Me.lvGastos.HideSelection = False
        Me.lvGastos.Location = New System.Drawing.Point(6, 41)
        Me.lvGastos.Name = "lvGastos"
        Me.lvGastos.Size = New System.Drawing.Size(932, 288)
        Me.lvGastos.TabIndex = 18
        Me.lvGastos.UseCompatibleStateImageBehavior = False
        Me.lvGastos.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Tipo"
        Me.ColumnHeader5.Width = 120
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 342
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Uds"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 70
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Precio"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 90
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Total"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 90
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Afect. %"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Prto"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 40
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Coste"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 90
        '
        'btnEliminar
        '
        Me.btnEliminar.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminar.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminar.Location = New System.Drawing.Point(865, 12)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminar.TabIndex = 5
        Me.btnEliminar.UseVisualStyleBackColor = False
        '
        'btnModificar
        '
        Me.btnModificar.BackColor = System.Drawing.SystemColors.Control
        Me.btnModificar.Image = My.Resources.Resources.system_quick_restart
        Me.btnModificar.Location = New System.Drawing.Point(890, 12)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Size = New System.Drawing.Size(23, 23)
        Me.btnModificar.TabIndex = 4
        Me.btnModificar.UseVisualStyleBackColor = False
        '
        'btnAñadir
        '
        Me.btnAñadir.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadir.Image = My.Resources.Resources.list_add_5
        Me.btnAñadir.Location = New System.Drawing.Point(914, 12)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadir.TabIndex = 3
        Me.btnAñadir.UseVisualStyleBackColor = False
        '
        'lbIdProyecto
        '
        Me.lbIdProyecto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdProyecto.Location = New System.Drawing.Point(30, 8)
        Me.lbIdProyecto.Name = "lbIdProyecto"
        Me.lbIdProyecto.Size = New System.Drawing.Size(30, 13)
        Me.lbIdProyecto.TabIndex = 109
        Me.lbIdProyecto.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Fuchsia
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(7, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(948, 16)
        Me.Label7.TabIndex = 110
        Me.Label7.Text = "Gastos indirectos"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmEjecucionGastosIndirectos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(962, 392)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gb3)
        Me.Controls.Add(Me.lbIdProyecto)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEjecucionGastosIndirectos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gastos Indirectos"
        Me.gb3.ResumeLayout(False)
        Me.gb3.PerformLayout()
        CType(Me.udDias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents gb3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTotalCoste As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents udDias As System.Windows.Forms.NumericUpDown
    Friend WithEvents lvGastos As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnEliminar As System.Windows.Forms.Button
    Friend WithEvents btnModificar As System.Windows.Forms.Button
    Friend WithEvents btnAñadir As System.Windows.Forms.Button
    Friend WithEvents lbIdProyecto As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnGenerarGastos As System.Windows.Forms.Button
End Class
