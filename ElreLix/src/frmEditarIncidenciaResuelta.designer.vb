<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarIncidenciaResuelta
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lbFecha = New System.Windows.Forms.Label()
        Me.lbCuenta = New System.Windows.Forms.Label()
        Me.lbConcepto = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbResolucion = New System.Windows.Forms.Label()
        Me.lbImporte = New System.Windows.Forms.Label()
        Me.lbIdApunte = New System.Windows.Forms.Label()
        Me.lbArchivos = New System.Windows.Forms.Label()
        Me.lbIncidencia = New System.Windows.Forms.Label()
        Me.btnNoSolucionado = New System.Windows.Forms.Button()
        Me.btnArchivos = New System.Windows.Forms.Button()
        Me.btnTraspasar = New System.Windows.Forms.Button()
        Me.btnAsiento = New System.Windows.Forms.Button()
        Me.btnEditarIncidencia = New System.Windows.Forms.Button()
        Me.dgvNota = New System.Windows.Forms.DataGridView()
        Me.btnExtrato = New System.Windows.Forms.Button()
        Me.lbUsuarioSolucion = New System.Windows.Forms.Label()
        Me.nota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvNota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbFecha
        '
        Me.lbFecha.BackColor = System.Drawing.Color.Black
        Me.lbFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFecha.ForeColor = System.Drawing.Color.White
        Me.lbFecha.Location = New System.Drawing.Point(7, 6)
        Me.lbFecha.Name = "lbFecha"
        Me.lbFecha.Size = New System.Drawing.Size(607, 16)
        Me.lbFecha.TabIndex = 68
        Me.lbFecha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbCuenta
        '
        Me.lbCuenta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCuenta.Location = New System.Drawing.Point(10, 25)
        Me.lbCuenta.Name = "lbCuenta"
        Me.lbCuenta.Size = New System.Drawing.Size(614, 15)
        Me.lbCuenta.TabIndex = 69
        Me.lbCuenta.Text = "Label1"
        '
        'lbConcepto
        '
        Me.lbConcepto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbConcepto.Location = New System.Drawing.Point(10, 40)
        Me.lbConcepto.Name = "lbConcepto"
        Me.lbConcepto.Size = New System.Drawing.Size(514, 15)
        Me.lbConcepto.TabIndex = 69
        Me.lbConcepto.Text = "Label1"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(8, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(602, 1)
        Me.Panel1.TabIndex = 70
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 162)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 13)
        Me.Label1.TabIndex = 72
        Me.Label1.Text = "Solución de incidencia:"
        '
        'lbResolucion
        '
        Me.lbResolucion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbResolucion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbResolucion.ForeColor = System.Drawing.Color.Blue
        Me.lbResolucion.Location = New System.Drawing.Point(9, 180)
        Me.lbResolucion.Name = "lbResolucion"
        Me.lbResolucion.Size = New System.Drawing.Size(601, 80)
        Me.lbResolucion.TabIndex = 73
        Me.lbResolucion.Text = "Label2"
        '
        'lbImporte
        '
        Me.lbImporte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbImporte.Location = New System.Drawing.Point(527, 40)
        Me.lbImporte.Name = "lbImporte"
        Me.lbImporte.Size = New System.Drawing.Size(83, 15)
        Me.lbImporte.TabIndex = 69
        Me.lbImporte.Text = "Label1"
        Me.lbImporte.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbIdApunte
        '
        Me.lbIdApunte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdApunte.Location = New System.Drawing.Point(14, 252)
        Me.lbIdApunte.Name = "lbIdApunte"
        Me.lbIdApunte.Size = New System.Drawing.Size(61, 13)
        Me.lbIdApunte.TabIndex = 72
        Me.lbIdApunte.Visible = False
        '
        'lbArchivos
        '
        Me.lbArchivos.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbArchivos.Location = New System.Drawing.Point(8, 276)
        Me.lbArchivos.Name = "lbArchivos"
        Me.lbArchivos.Size = New System.Drawing.Size(602, 13)
        Me.lbArchivos.TabIndex = 72
        Me.lbArchivos.Visible = False
        '
        'lbIncidencia
        '
        Me.lbIncidencia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIncidencia.Location = New System.Drawing.Point(81, 251)
        Me.lbIncidencia.Name = "lbIncidencia"
        Me.lbIncidencia.Size = New System.Drawing.Size(151, 13)
        Me.lbIncidencia.TabIndex = 72
        Me.lbIncidencia.Visible = False
        '
        'btnNoSolucionado
        '
        Me.btnNoSolucionado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNoSolucionado.ForeColor = System.Drawing.Color.Red
        Me.btnNoSolucionado.Image = Global.ElreLix.My.Resources.Resources.document_revert_2
        Me.btnNoSolucionado.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNoSolucionado.Location = New System.Drawing.Point(620, 228)
        Me.btnNoSolucionado.Name = "btnNoSolucionado"
        Me.btnNoSolucionado.Size = New System.Drawing.Size(136, 32)
        Me.btnNoSolucionado.TabIndex = 77
        Me.btnNoSolucionado.Text = "No resuelto"
        Me.btnNoSolucionado.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNoSolucionado.UseVisualStyleBackColor = True
        '
        'btnArchivos
        '
        Me.btnArchivos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArchivos.ForeColor = System.Drawing.Color.Magenta
        Me.btnArchivos.Image = Global.ElreLix.My.Resources.Resources.draw_freehand
        Me.btnArchivos.Location = New System.Drawing.Point(620, 40)
        Me.btnArchivos.Name = "btnArchivos"
        Me.btnArchivos.Size = New System.Drawing.Size(136, 32)
        Me.btnArchivos.TabIndex = 75
        Me.btnArchivos.Text = "ficheros"
        Me.btnArchivos.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnArchivos.UseVisualStyleBackColor = True
        Me.btnArchivos.Visible = False
        '
        'btnTraspasar
        '
        Me.btnTraspasar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTraspasar.ForeColor = System.Drawing.Color.Green
        Me.btnTraspasar.Image = Global.ElreLix.My.Resources.Resources.view_refresh_4
        Me.btnTraspasar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTraspasar.Location = New System.Drawing.Point(620, 190)
        Me.btnTraspasar.Name = "btnTraspasar"
        Me.btnTraspasar.Size = New System.Drawing.Size(136, 32)
        Me.btnTraspasar.TabIndex = 75
        Me.btnTraspasar.Text = "Traspasar cuenta"
        Me.btnTraspasar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnTraspasar.UseVisualStyleBackColor = True
        '
        'btnAsiento
        '
        Me.btnAsiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAsiento.ForeColor = System.Drawing.Color.Green
        Me.btnAsiento.Image = Global.ElreLix.My.Resources.Resources.application_vnd_openxmlformats_officedocument_spreadseetml_sheet
        Me.btnAsiento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAsiento.Location = New System.Drawing.Point(620, 76)
        Me.btnAsiento.Name = "btnAsiento"
        Me.btnAsiento.Size = New System.Drawing.Size(136, 32)
        Me.btnAsiento.TabIndex = 75
        Me.btnAsiento.Text = "Asiento"
        Me.btnAsiento.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAsiento.UseVisualStyleBackColor = True
        '
        'btnEditarIncidencia
        '
        Me.btnEditarIncidencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditarIncidencia.ForeColor = System.Drawing.Color.Blue
        Me.btnEditarIncidencia.Image = Global.ElreLix.My.Resources.Resources.draw_freehand
        Me.btnEditarIncidencia.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEditarIncidencia.Location = New System.Drawing.Point(620, 152)
        Me.btnEditarIncidencia.Name = "btnEditarIncidencia"
        Me.btnEditarIncidencia.Size = New System.Drawing.Size(136, 32)
        Me.btnEditarIncidencia.TabIndex = 75
        Me.btnEditarIncidencia.Text = "Buscar factura"
        Me.btnEditarIncidencia.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEditarIncidencia.UseVisualStyleBackColor = True
        '
        'dgvNota
        '
        Me.dgvNota.AllowUserToAddRows = False
        Me.dgvNota.AllowUserToDeleteRows = False
        Me.dgvNota.AllowUserToResizeColumns = False
        Me.dgvNota.AllowUserToResizeRows = False
        Me.dgvNota.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvNota.BackgroundColor = System.Drawing.Color.White
        Me.dgvNota.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvNota.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgvNota.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvNota.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNota.ColumnHeadersVisible = False
        Me.dgvNota.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.nota, Me.Usuario})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvNota.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvNota.Location = New System.Drawing.Point(8, 59)
        Me.dgvNota.MultiSelect = False
        Me.dgvNota.Name = "dgvNota"
        Me.dgvNota.ReadOnly = True
        Me.dgvNota.RowHeadersVisible = False
        Me.dgvNota.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgvNota.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvNota.Size = New System.Drawing.Size(606, 92)
        Me.dgvNota.TabIndex = 96
        '
        'btnExtrato
        '
        Me.btnExtrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExtrato.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnExtrato.Image = Global.ElreLix.My.Resources.Resources.document_open_51
        Me.btnExtrato.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExtrato.Location = New System.Drawing.Point(620, 114)
        Me.btnExtrato.Name = "btnExtrato"
        Me.btnExtrato.Size = New System.Drawing.Size(136, 32)
        Me.btnExtrato.TabIndex = 75
        Me.btnExtrato.Text = "Extrato"
        Me.btnExtrato.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnExtrato.UseVisualStyleBackColor = True
        '
        'lbUsuarioSolucion
        '
        Me.lbUsuarioSolucion.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbUsuarioSolucion.ForeColor = System.Drawing.Color.Green
        Me.lbUsuarioSolucion.Location = New System.Drawing.Point(506, 248)
        Me.lbUsuarioSolucion.Name = "lbUsuarioSolucion"
        Me.lbUsuarioSolucion.Size = New System.Drawing.Size(100, 10)
        Me.lbUsuarioSolucion.TabIndex = 97
        Me.lbUsuarioSolucion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'nota
        '
        Me.nota.Frozen = True
        Me.nota.HeaderText = "Column1"
        Me.nota.Name = "nota"
        Me.nota.ReadOnly = True
        Me.nota.Width = 510
        '
        'Usuario
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Green
        Me.Usuario.DefaultCellStyle = DataGridViewCellStyle2
        Me.Usuario.HeaderText = "Column1"
        Me.Usuario.Name = "Usuario"
        Me.Usuario.ReadOnly = True
        Me.Usuario.Width = 70
        '
        'frmEditarIncidenciaResuelta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(762, 266)
        Me.Controls.Add(Me.lbUsuarioSolucion)
        Me.Controls.Add(Me.dgvNota)
        Me.Controls.Add(Me.lbIncidencia)
        Me.Controls.Add(Me.lbIdApunte)
        Me.Controls.Add(Me.btnNoSolucionado)
        Me.Controls.Add(Me.btnArchivos)
        Me.Controls.Add(Me.btnTraspasar)
        Me.Controls.Add(Me.btnExtrato)
        Me.Controls.Add(Me.btnAsiento)
        Me.Controls.Add(Me.btnEditarIncidencia)
        Me.Controls.Add(Me.lbResolucion)
        Me.Controls.Add(Me.lbArchivos)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbImporte)
        Me.Controls.Add(Me.lbConcepto)
        Me.Controls.Add(Me.lbCuenta)
        Me.Controls.Add(Me.lbFecha)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarIncidenciaResuelta"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Incidencia Resuelta"
        CType(Me.dgvNota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbFecha As System.Windows.Forms.Label
    Friend WithEvents lbCuenta As System.Windows.Forms.Label
    Friend WithEvents lbConcepto As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbResolucion As System.Windows.Forms.Label
    Friend WithEvents btnArchivos As System.Windows.Forms.Button
    Friend WithEvents btnNoSolucionado As System.Windows.Forms.Button
    Friend WithEvents lbImporte As System.Windows.Forms.Label
    Friend WithEvents lbIdApunte As System.Windows.Forms.Label
    Friend WithEvents btnEditarIncidencia As System.Windows.Forms.Button
    Friend WithEvents lbArchivos As System.Windows.Forms.Label
    Friend WithEvents lbIncidencia As System.Windows.Forms.Label
    Friend WithEvents btnAsiento As System.Windows.Forms.Button
    Friend WithEvents btnTraspasar As System.Windows.Forms.Button
    Friend WithEvents dgvNota As System.Windows.Forms.DataGridView
    Friend WithEvents btnExtrato As System.Windows.Forms.Button
    Friend WithEvents lbUsuarioSolucion As System.Windows.Forms.Label
    Friend WithEvents nota As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Usuario As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
