<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcademiaEditarGrupo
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
        Me.lbid = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btmImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnEnviarEmail = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImprimirDiplomas = New System.Windows.Forms.ToolStripButton()
        Me.btnControlAsistencia = New System.Windows.Forms.ToolStripButton()
        Me.gb2 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbIdCurso = New System.Windows.Forms.Label()
        Me.btnCambiarEmpresa = New System.Windows.Forms.Button()
        Me.lbNombreCurso = New System.Windows.Forms.Label()
        Me.lbModalidadCurso = New System.Windows.Forms.Label()
        Me.lbHorasCurso = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtFechaInicio = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFechaFin = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnEliminarAlumno = New System.Windows.Forms.Button()
        Me.btnAñadirAlumno = New System.Windows.Forms.Button()
        Me.lvAlumnos = New System.Windows.Forms.ListView()
        Me.id = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.bwProcesos = New System.ComponentModel.BackgroundWorker()
        Me.gb1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.gb2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbid
        '
        Me.lbid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbid.Location = New System.Drawing.Point(526, 32)
        Me.lbid.Name = "lbid"
        Me.lbid.Size = New System.Drawing.Size(27, 15)
        Me.lbid.TabIndex = 58
        Me.lbid.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(7, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(638, 16)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Grupo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Location = New System.Drawing.Point(10, 49)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(635, 40)
        Me.gb1.TabIndex = 60
        Me.gb1.TabStop = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(63, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(566, 21)
        Me.txtActividad.TabIndex = 93
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(9, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 92
        Me.Label15.Text = "Actividad:"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.ToolStripSeparator1, Me.btmImprimir, Me.btnGuardarPdf, Me.btnEnviarEmail, Me.ToolStripSeparator2, Me.btnImprimirDiplomas, Me.btnControlAsistencia})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(653, 25)
        Me.ToolStrip1.TabIndex = 59
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAñadir
        '
        Me.btnAñadir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAñadir.Image = My.Resources.Resources.list_add
        Me.btnAñadir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 22)
        Me.btnAñadir.Text = "Nueva factura"
        Me.btnAñadir.Visible = False
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = My.Resources.Resources.dialog_close_2
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'btmImprimir
        '
        Me.btmImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImprimir.Image = My.Resources.Resources.document_print_4
        Me.btmImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImprimir.Name = "btmImprimir"
        Me.btmImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btmImprimir.Text = "Imprimir factura"
        Me.btmImprimir.Visible = False
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar en PDF"
        Me.btnGuardarPdf.Visible = False
        '
        'btnEnviarEmail
        '
        Me.btnEnviarEmail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEnviarEmail.Image = My.Resources.Resources.email_go
        Me.btnEnviarEmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEnviarEmail.Name = "btnEnviarEmail"
        Me.btnEnviarEmail.Size = New System.Drawing.Size(23, 22)
        Me.btnEnviarEmail.Text = "Enviar por email"
        Me.btnEnviarEmail.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnImprimirDiplomas
        '
        Me.btnImprimirDiplomas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimirDiplomas.Image = My.Resources.Resources.bookmark_5
        Me.btnImprimirDiplomas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimirDiplomas.Name = "btnImprimirDiplomas"
        Me.btnImprimirDiplomas.Size = New System.Drawing.Size(23, 22)
        Me.btnImprimirDiplomas.Text = "Imprimir diplomas"
        '
        'btnControlAsistencia
        '
        Me.btnControlAsistencia.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnControlAsistencia.Image = My.Resources.Resources.view_calendar_tasks
        Me.btnControlAsistencia.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnControlAsistencia.Name = "btnControlAsistencia"
        Me.btnControlAsistencia.Size = New System.Drawing.Size(23, 22)
        Me.btnControlAsistencia.Text = "Imprimir control de asistencia"
        '
        'gb2
        '
        Me.gb2.Controls.Add(Me.Panel1)
        Me.gb2.Controls.Add(Me.lbIdCurso)
        Me.gb2.Controls.Add(Me.btnCambiarEmpresa)
        Me.gb2.Controls.Add(Me.lbNombreCurso)
        Me.gb2.Controls.Add(Me.lbModalidadCurso)
        Me.gb2.Controls.Add(Me.lbHorasCurso)
        Me.gb2.Controls.Add(Me.Label12)
        Me.gb2.Controls.Add(Me.Label10)
        Me.gb2.Controls.Add(Me.txtFechaInicio)
        Me.gb2.Controls.Add(Me.Label5)
        Me.gb2.Controls.Add(Me.Label6)
        Me.gb2.Controls.Add(Me.txtFechaFin)
        Me.gb2.Location = New System.Drawing.Point(10, 89)
        Me.gb2.Name = "gb2"
        Me.gb2.Size = New System.Drawing.Size(635, 64)
        Me.gb2.TabIndex = 62
        Me.gb2.TabStop = False
        Me.gb2.Text = "Curso"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(18, 37)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(475, 2)
        Me.Panel1.TabIndex = 93
        '
        'lbIdCurso
        '
        Me.lbIdCurso.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdCurso.Location = New System.Drawing.Point(225, 46)
        Me.lbIdCurso.Name = "lbIdCurso"
        Me.lbIdCurso.Size = New System.Drawing.Size(27, 15)
        Me.lbIdCurso.TabIndex = 58
        Me.lbIdCurso.Visible = False
        '
        'btnCambiarEmpresa
        '
        Me.btnCambiarEmpresa.BackColor = System.Drawing.SystemColors.Control
        Me.btnCambiarEmpresa.Image = My.Resources.Resources.edit_find_51
        Me.btnCambiarEmpresa.Location = New System.Drawing.Point(470, 9)
        Me.btnCambiarEmpresa.Name = "btnCambiarEmpresa"
        Me.btnCambiarEmpresa.Size = New System.Drawing.Size(24, 26)
        Me.btnCambiarEmpresa.TabIndex = 32
        Me.btnCambiarEmpresa.UseVisualStyleBackColor = False
        '
        'lbNombreCurso
        '
        Me.lbNombreCurso.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNombreCurso.ForeColor = System.Drawing.Color.Blue
        Me.lbNombreCurso.Location = New System.Drawing.Point(16, 16)
        Me.lbNombreCurso.Name = "lbNombreCurso"
        Me.lbNombreCurso.Size = New System.Drawing.Size(449, 19)
        Me.lbNombreCurso.TabIndex = 92
        '
        'lbModalidadCurso
        '
        Me.lbModalidadCurso.AutoSize = True
        Me.lbModalidadCurso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbModalidadCurso.Location = New System.Drawing.Point(428, 42)
        Me.lbModalidadCurso.Name = "lbModalidadCurso"
        Me.lbModalidadCurso.Size = New System.Drawing.Size(0, 13)
        Me.lbModalidadCurso.TabIndex = 92
        '
        'lbHorasCurso
        '
        Me.lbHorasCurso.AutoSize = True
        Me.lbHorasCurso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbHorasCurso.Location = New System.Drawing.Point(60, 42)
        Me.lbHorasCurso.Name = "lbHorasCurso"
        Me.lbHorasCurso.Size = New System.Drawing.Size(0, 13)
        Me.lbHorasCurso.TabIndex = 92
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(363, 42)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 13)
        Me.Label12.TabIndex = 92
        Me.Label12.Text = "Modalidad:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 42)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 92
        Me.Label10.Text = "Horas:"
        '
        'txtFechaInicio
        '
        Me.txtFechaInicio.Location = New System.Drawing.Point(556, 13)
        Me.txtFechaInicio.Name = "txtFechaInicio"
        Me.txtFechaInicio.Size = New System.Drawing.Size(73, 20)
        Me.txtFechaInicio.TabIndex = 93
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(506, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 13)
        Me.Label5.TabIndex = 92
        Me.Label5.Text = "F. Inicio:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(517, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 92
        Me.Label6.Text = "F. Fin:"
        '
        'txtFechaFin
        '
        Me.txtFechaFin.Location = New System.Drawing.Point(556, 39)
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Size = New System.Drawing.Size(73, 20)
        Me.txtFechaFin.TabIndex = 93
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnEliminarAlumno)
        Me.GroupBox2.Controls.Add(Me.btnAñadirAlumno)
        Me.GroupBox2.Controls.Add(Me.lvAlumnos)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 159)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(635, 390)
        Me.GroupBox2.TabIndex = 63
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Alumnos"
        '
        'btnEliminarAlumno
        '
        Me.btnEliminarAlumno.BackColor = System.Drawing.SystemColors.Control
        Me.btnEliminarAlumno.Image = My.Resources.Resources.dialog_close_21
        Me.btnEliminarAlumno.Location = New System.Drawing.Point(583, 13)
        Me.btnEliminarAlumno.Name = "btnEliminarAlumno"
        Me.btnEliminarAlumno.Size = New System.Drawing.Size(23, 23)
        Me.btnEliminarAlumno.TabIndex = 17
        Me.btnEliminarAlumno.UseVisualStyleBackColor = False
        '
        'btnAñadirAlumno
        '
        Me.btnAñadirAlumno.BackColor = System.Drawing.SystemColors.Control
        Me.btnAñadirAlumno.Image = My.Resources.Resources.list_add_5
        Me.btnAñadirAlumno.Location = New System.Drawing.Point(606, 13)
        Me.btnAñadirAlumno.Name = "btnAñadirAlumno"
        Me.btnAñadirAlumno.Size = New System.Drawing.Size(23, 23)
        Me.btnAñadirAlumno.TabIndex = 15
        Me.btnAñadirAlumno.UseVisualStyleBackColor = False
        '
        'lvAlumnos
        '
        Me.lvAlumnos.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.id, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvAlumnos.FullRowSelect = True
        Me.lvAlumnos.GridLines = True
        Me.lvAlumnos.HideSelection = False
        Me.lvAlumnos.Location = New System.Drawing.Point(5, 42)
        Me.lvAlumnos.Name = "lvAlumnos"
        Me.lvAlumnos.Size = New System.Drawing.Size(626, 339)
        Me.lvAlumnos.TabIndex = 14
        Me.lvAlumnos.UseCompatibleStateImageBehavior = False
        Me.lvAlumnos.View = System.Windows.Forms.View.Details
        '
        'id
        '
        Me.id.Text = "id"
        Me.id.Width = 1
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Nombre"
        Me.ColumnHeader1.Width = 530
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Ausencias"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 70
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "detalle ausencias"
        Me.ColumnHeader3.Width = 0
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.ForeColor = System.Drawing.Color.Red
        Me.chBloqueo.Location = New System.Drawing.Point(15, 542)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 64
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        Me.chBloqueo.Visible = False
        '
        'bwProcesos
        '
        Me.bwProcesos.WorkerReportsProgress = True
        '
        'frmAcademiaEditarGrupo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(653, 560)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.gb2)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmAcademiaEditarGrupo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Grupo"
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb2.ResumeLayout(False)
        Me.gb2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbid As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtActividad As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnAñadir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEliminar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btmImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnGuardarPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEnviarEmail As System.Windows.Forms.ToolStripButton
    Friend WithEvents gb2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFechaFin As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFechaInicio As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnCambiarEmpresa As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbNombreCurso As System.Windows.Forms.Label
    Friend WithEvents lbModalidadCurso As System.Windows.Forms.Label
    Friend WithEvents lbHorasCurso As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lbIdCurso As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnEliminarAlumno As System.Windows.Forms.Button
    Friend WithEvents btnAñadirAlumno As System.Windows.Forms.Button
    Friend WithEvents lvAlumnos As System.Windows.Forms.ListView
    Friend WithEvents id As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chBloqueo As System.Windows.Forms.CheckBox
    Friend WithEvents btnImprimirDiplomas As System.Windows.Forms.ToolStripButton
    Friend WithEvents bwProcesos As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnControlAsistencia As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
End Class
