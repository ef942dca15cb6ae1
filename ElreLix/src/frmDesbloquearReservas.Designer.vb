<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDesbloquearReservas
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
        Me.chTodos = New System.Windows.Forms.CheckBox()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbCapacidadTotalSeleccion = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbid = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.document_encrypt
        Me.btnAceptar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAceptar.Location = New System.Drawing.Point(453, 264)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(97, 31)
        Me.btnAceptar.TabIndex = 74
        Me.btnAceptar.Text = "Desbloquear"
        Me.btnAceptar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'chTodos
        '
        Me.chTodos.AutoSize = True
        Me.chTodos.Location = New System.Drawing.Point(13, 277)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(56, 17)
        Me.chTodos.TabIndex = 73
        Me.chTodos.Text = "Todos"
        Me.chTodos.UseVisualStyleBackColor = True
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader5})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(7, 24)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(542, 251)
        Me.lvListado.TabIndex = 71
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 20
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Estancia"
        Me.ColumnHeader2.Width = 200
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Tipo"
        Me.ColumnHeader3.Width = 150
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Capacidad"
        Me.ColumnHeader5.Width = 150
        '
        'lbCapacidadTotalSeleccion
        '
        Me.lbCapacidadTotalSeleccion.ForeColor = System.Drawing.Color.Blue
        Me.lbCapacidadTotalSeleccion.Location = New System.Drawing.Point(221, 540)
        Me.lbCapacidadTotalSeleccion.Name = "lbCapacidadTotalSeleccion"
        Me.lbCapacidadTotalSeleccion.Size = New System.Drawing.Size(403, 18)
        Me.lbCapacidadTotalSeleccion.TabIndex = 68
        Me.lbCapacidadTotalSeleccion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbCapacidadTotalSeleccion.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Silver
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(5, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(544, 16)
        Me.Label7.TabIndex = 72
        Me.Label7.Text = "Desbloquear Habitaciones"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(111, 280)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(44, 16)
        Me.lbid.TabIndex = 75
        Me.lbid.Visible = False
        '
        'frmDesbloquearReservas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(554, 300)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.chTodos)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.lbCapacidadTotalSeleccion)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDesbloquearReservas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Desbloquear Reservas"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents chTodos As System.Windows.Forms.CheckBox
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbCapacidadTotalSeleccion As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lbid As System.Windows.Forms.Label
End Class
