<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIncidenciaRechazoDocumento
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
        Me.lbFecha = New System.Windows.Forms.Label()
        Me.lbConcepto = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbAnotaciones = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.pnTipoDocumentacion = New System.Windows.Forms.Panel()
        Me.pnSelecControl = New System.Windows.Forms.Panel()
        Me.btnAñadir = New System.Windows.Forms.Button()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbIdRechazo = New System.Windows.Forms.Label()
        Me.btnVerDocumento = New System.Windows.Forms.Button()
        Me.lbNombreArchivo = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.ofdBuscar = New System.Windows.Forms.OpenFileDialog()
        Me.btnEliminar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnTipoDocumentacion.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbFecha
        '
        Me.lbFecha.BackColor = System.Drawing.Color.Black
        Me.lbFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFecha.ForeColor = System.Drawing.Color.White
        Me.lbFecha.Location = New System.Drawing.Point(12, 9)
        Me.lbFecha.Name = "lbFecha"
        Me.lbFecha.Size = New System.Drawing.Size(660, 16)
        Me.lbFecha.TabIndex = 79
        Me.lbFecha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbConcepto
        '
        Me.lbConcepto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbConcepto.Location = New System.Drawing.Point(9, 38)
        Me.lbConcepto.Name = "lbConcepto"
        Me.lbConcepto.Size = New System.Drawing.Size(424, 15)
        Me.lbConcepto.TabIndex = 81
        Me.lbConcepto.Text = "Rechazo de documentos"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.lbAnotaciones)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(12, 62)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(660, 222)
        Me.Panel2.TabIndex = 95
        '
        'lbAnotaciones
        '
        Me.lbAnotaciones.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAnotaciones.ForeColor = System.Drawing.Color.Blue
        Me.lbAnotaciones.Location = New System.Drawing.Point(9, 20)
        Me.lbAnotaciones.Name = "lbAnotaciones"
        Me.lbAnotaciones.Size = New System.Drawing.Size(645, 35)
        Me.lbAnotaciones.TabIndex = 93
        Me.lbAnotaciones.Text = "Label2"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtActividad)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.pnTipoDocumentacion)
        Me.GroupBox1.Controls.Add(Me.btnAñadir)
        Me.GroupBox1.Controls.Add(Me.lvListado)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(648, 156)
        Me.GroupBox1.TabIndex = 92
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cargar Documentación"
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(62, 17)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(580, 21)
        Me.txtActividad.TabIndex = 101
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 13)
        Me.Label22.TabIndex = 100
        Me.Label22.Text = "Actividad:"
        '
        'pnTipoDocumentacion
        '
        Me.pnTipoDocumentacion.Controls.Add(Me.pnSelecControl)
        Me.pnTipoDocumentacion.Location = New System.Drawing.Point(6, 44)
        Me.pnTipoDocumentacion.Name = "pnTipoDocumentacion"
        Me.pnTipoDocumentacion.Size = New System.Drawing.Size(638, 31)
        Me.pnTipoDocumentacion.TabIndex = 93
        '
        'pnSelecControl
        '
        Me.pnSelecControl.BackColor = System.Drawing.Color.Blue
        Me.pnSelecControl.Location = New System.Drawing.Point(0, 0)
        Me.pnSelecControl.Name = "pnSelecControl"
        Me.pnSelecControl.Size = New System.Drawing.Size(126, 31)
        Me.pnSelecControl.TabIndex = 1
        Me.pnSelecControl.Visible = False
        '
        'btnAñadir
        '
        Me.btnAñadir.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadir.Image = My.Resources.Resources.list_add_5
        Me.btnAñadir.Location = New System.Drawing.Point(615, 75)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(27, 23)
        Me.btnAñadir.TabIndex = 92
        Me.btnAñadir.UseVisualStyleBackColor = False
        '
        'lvListado
        '
        Me.lvListado.AllowDrop = True
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(6, 75)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(638, 76)
        Me.lvListado.TabIndex = 91
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Ruta de origen"
        Me.ColumnHeader2.Width = 610
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 87
        Me.Label1.Text = "Anotaciones"
        '
        'lbIdRechazo
        '
        Me.lbIdRechazo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdRechazo.Location = New System.Drawing.Point(64, 9)
        Me.lbIdRechazo.Name = "lbIdRechazo"
        Me.lbIdRechazo.Size = New System.Drawing.Size(35, 16)
        Me.lbIdRechazo.TabIndex = 86
        Me.lbIdRechazo.Visible = False
        '
        'btnVerDocumento
        '
        Me.btnVerDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVerDocumento.ForeColor = System.Drawing.Color.Blue
        Me.btnVerDocumento.Location = New System.Drawing.Point(534, 33)
        Me.btnVerDocumento.Name = "btnVerDocumento"
        Me.btnVerDocumento.Size = New System.Drawing.Size(138, 23)
        Me.btnVerDocumento.TabIndex = 96
        Me.btnVerDocumento.Text = "Ver documento"
        Me.btnVerDocumento.UseVisualStyleBackColor = True
        '
        'lbNombreArchivo
        '
        Me.lbNombreArchivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNombreArchivo.Location = New System.Drawing.Point(385, 9)
        Me.lbNombreArchivo.Name = "lbNombreArchivo"
        Me.lbNombreArchivo.Size = New System.Drawing.Size(275, 16)
        Me.lbNombreArchivo.TabIndex = 86
        Me.lbNombreArchivo.Visible = False
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(648, 254)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 30)
        Me.btnAceptar.TabIndex = 97
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'ofdBuscar
        '
        Me.ofdBuscar.FileName = "OpenFileDialog1"
        Me.ofdBuscar.Multiselect = True
        '
        'btnEliminar
        '
        Me.btnEliminar.Image = My.Resources.Resources.edit_delete_21
        Me.btnEliminar.Location = New System.Drawing.Point(615, 254)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(30, 30)
        Me.btnEliminar.TabIndex = 108
        Me.btnEliminar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(298, 205)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(325, 13)
        Me.Label2.TabIndex = 94
        Me.Label2.Text = "Este documento lo puedes eliminar si es irrelevante ---->"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmIncidenciaRechazoDocumento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(679, 289)
        Me.Controls.Add(Me.btnEliminar)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnVerDocumento)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lbNombreArchivo)
        Me.Controls.Add(Me.lbIdRechazo)
        Me.Controls.Add(Me.lbConcepto)
        Me.Controls.Add(Me.lbFecha)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmIncidenciaRechazoDocumento"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "aRechazo Documento"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnTipoDocumentacion.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbFecha As System.Windows.Forms.Label
    Friend WithEvents lbConcepto As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAñadir As System.Windows.Forms.Button
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbIdRechazo As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents btnVerDocumento As Button
    Friend WithEvents pnTipoDocumentacion As Panel
    Friend WithEvents pnSelecControl As Panel
    Friend WithEvents lbAnotaciones As Label
    Friend WithEvents lbNombreArchivo As Label
    Friend WithEvents btnAceptar As Button
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents ofdBuscar As OpenFileDialog
    Friend WithEvents btnEliminar As Button
    Friend WithEvents Label2 As Label
End Class
