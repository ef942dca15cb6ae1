<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaParadas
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
        Me.Label7 = New System.Windows.Forms.Label
        Me.lvListado = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.destino = New System.Windows.Forms.Label
        Me.txtCriterioBusqueda = New System.Windows.Forms.ComboBox
        Me.lbDestino = New System.Windows.Forms.Label
        Me.lbid = New System.Windows.Forms.Label
        Me.opNombreComercial = New System.Windows.Forms.RadioButton
        Me.txtbusca = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Magenta
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(7, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(778, 16)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "Listado de paradas"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lvListado
        '
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader4, Me.ColumnHeader2})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(9, 99)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(776, 387)
        Me.lvListado.TabIndex = 54
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Nombre comercial"
        Me.ColumnHeader4.Width = 250
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Dirección"
        Me.ColumnHeader2.Width = 500
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.destino)
        Me.GroupBox1.Controls.Add(Me.txtCriterioBusqueda)
        Me.GroupBox1.Controls.Add(Me.lbDestino)
        Me.GroupBox1.Controls.Add(Me.lbid)
        Me.GroupBox1.Controls.Add(Me.opNombreComercial)
        Me.GroupBox1.Controls.Add(Me.txtbusca)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(778, 64)
        Me.GroupBox1.TabIndex = 53
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Buscar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(531, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Criterio:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'destino
        '
        Me.destino.AutoSize = True
        Me.destino.Location = New System.Drawing.Point(66, 17)
        Me.destino.Name = "destino"
        Me.destino.Size = New System.Drawing.Size(0, 13)
        Me.destino.TabIndex = 4
        Me.destino.Visible = False
        '
        'txtCriterioBusqueda
        '
        Me.txtCriterioBusqueda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtCriterioBusqueda.FormattingEnabled = True
        Me.txtCriterioBusqueda.Items.AddRange(New Object() {"orden alfabetico", "contenido"})
        Me.txtCriterioBusqueda.Location = New System.Drawing.Point(576, 9)
        Me.txtCriterioBusqueda.Name = "txtCriterioBusqueda"
        Me.txtCriterioBusqueda.Size = New System.Drawing.Size(196, 21)
        Me.txtCriterioBusqueda.TabIndex = 3
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(377, 11)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(126, 18)
        Me.lbDestino.TabIndex = 2
        Me.lbDestino.Visible = False
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(321, 11)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(27, 18)
        Me.lbid.TabIndex = 2
        Me.lbid.Visible = False
        '
        'opNombreComercial
        '
        Me.opNombreComercial.AutoSize = True
        Me.opNombreComercial.Checked = True
        Me.opNombreComercial.Location = New System.Drawing.Point(10, 14)
        Me.opNombreComercial.Name = "opNombreComercial"
        Me.opNombreComercial.Size = New System.Drawing.Size(62, 17)
        Me.opNombreComercial.TabIndex = 1
        Me.opNombreComercial.TabStop = True
        Me.opNombreComercial.Text = "Nombre"
        Me.opNombreComercial.UseVisualStyleBackColor = True
        '
        'txtbusca
        '
        Me.txtbusca.Location = New System.Drawing.Point(10, 37)
        Me.txtbusca.Name = "txtbusca"
        Me.txtbusca.Size = New System.Drawing.Size(762, 20)
        Me.txtbusca.TabIndex = 0
        '
        'frmListaParadas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(795, 497)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmListaParadas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmListaParadas"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents destino As System.Windows.Forms.Label
    Friend WithEvents txtCriterioBusqueda As System.Windows.Forms.ComboBox
    Friend WithEvents lbid As System.Windows.Forms.Label
    Friend WithEvents opNombreComercial As System.Windows.Forms.RadioButton
    Friend WithEvents txtbusca As System.Windows.Forms.TextBox
    Friend WithEvents lbDestino As System.Windows.Forms.Label
End Class
