<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarGrupoAlumno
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
        lbAlumno = New Label()
        Panel1 = New Panel()
        lbFila = New Label()
        GroupBox3 = New GroupBox()
        pnEditarAusencia = New GroupBox()
        txtJornadaAusencia = New ComboBox()
        btnCancelarMaterial = New Button()
        btnAceptarMaterial = New Button()
        txtFechaAusencia = New TextBox()
        btnEliminarAusencia = New Button()
        lbFilaAusencia = New Label()
        lvAusencia = New ListView()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader1 = New ColumnHeader()
        btnAñadirAusencia = New Button()
        btnModificarAusencia = New Button()
        lbidGrupo = New Label()
        btnAnterior = New Button()
        btnSiguiente = New Button()
        ToolStrip1 = New ToolStrip()
        btnImprimirDiplomas = New ToolStripButton()
        Label7 = New Label()
        GroupBox3.SuspendLayout()
        pnEditarAusencia.SuspendLayout()
        ToolStrip1.SuspendLayout()
        SuspendLayout()
        ' 
        ' lbAlumno
        ' 
        lbAlumno.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbAlumno.ForeColor = Color.Blue
        lbAlumno.Location = New Point(25, 49)
        lbAlumno.Name = "lbAlumno"
        lbAlumno.Size = New Size(377, 20)
        lbAlumno.TabIndex = 0
        lbAlumno.Text = "Label1"
        lbAlumno.TextAlign = ContentAlignment.TopCenter
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.Blue
        Panel1.Location = New Point(25, 73)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(374, 2)
        Panel1.TabIndex = 1
        ' 
        ' lbFila
        ' 
        lbFila.BorderStyle = BorderStyle.FixedSingle
        lbFila.Location = New Point(4, 348)
        lbFila.Name = "lbFila"
        lbFila.Size = New Size(46, 15)
        lbFila.TabIndex = 2
        lbFila.Visible = False
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(pnEditarAusencia)
        GroupBox3.Controls.Add(btnEliminarAusencia)
        GroupBox3.Controls.Add(lbFilaAusencia)
        GroupBox3.Controls.Add(lvAusencia)
        GroupBox3.Controls.Add(btnAñadirAusencia)
        GroupBox3.Controls.Add(btnModificarAusencia)
        GroupBox3.Location = New Point(6, 78)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(412, 280)
        GroupBox3.TabIndex = 60
        GroupBox3.TabStop = False
        GroupBox3.Text = "Ausencias"
        ' 
        ' pnEditarAusencia
        ' 
        pnEditarAusencia.Controls.Add(txtJornadaAusencia)
        pnEditarAusencia.Controls.Add(btnCancelarMaterial)
        pnEditarAusencia.Controls.Add(btnAceptarMaterial)
        pnEditarAusencia.Controls.Add(txtFechaAusencia)
        pnEditarAusencia.Location = New Point(0, 73)
        pnEditarAusencia.Name = "pnEditarAusencia"
        pnEditarAusencia.Size = New Size(412, 37)
        pnEditarAusencia.TabIndex = 49
        pnEditarAusencia.TabStop = False
        pnEditarAusencia.Visible = False
        ' 
        ' txtJornadaAusencia
        ' 
        txtJornadaAusencia.DropDownStyle = ComboBoxStyle.DropDownList
        txtJornadaAusencia.FormattingEnabled = True
        txtJornadaAusencia.Location = New Point(87, 10)
        txtJornadaAusencia.Name = "txtJornadaAusencia"
        txtJornadaAusencia.Size = New Size(269, 21)
        txtJornadaAusencia.TabIndex = 56
        ' 
        ' btnCancelarMaterial
        ' 
        btnCancelarMaterial.BackColor = SystemColors.Control
        btnCancelarMaterial.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarMaterial.Location = New Point(384, 10)
        btnCancelarMaterial.Name = "btnCancelarMaterial"
        btnCancelarMaterial.Size = New Size(23, 23)
        btnCancelarMaterial.TabIndex = 55
        btnCancelarMaterial.UseVisualStyleBackColor = False
        ' 
        ' btnAceptarMaterial
        ' 
        btnAceptarMaterial.BackColor = SystemColors.Control
        btnAceptarMaterial.Image = My.Resources.Resources.dialog_accept1
        btnAceptarMaterial.Location = New Point(362, 10)
        btnAceptarMaterial.Name = "btnAceptarMaterial"
        btnAceptarMaterial.Size = New Size(23, 23)
        btnAceptarMaterial.TabIndex = 54
        btnAceptarMaterial.UseVisualStyleBackColor = False
        ' 
        ' txtFechaAusencia
        ' 
        txtFechaAusencia.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtFechaAusencia.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtFechaAusencia.Location = New Point(6, 11)
        txtFechaAusencia.MaxLength = 255
        txtFechaAusencia.Name = "txtFechaAusencia"
        txtFechaAusencia.Size = New Size(75, 20)
        txtFechaAusencia.TabIndex = 45
        ' 
        ' btnEliminarAusencia
        ' 
        btnEliminarAusencia.BackColor = SystemColors.Control
        btnEliminarAusencia.Image = My.Resources.Resources.dialog_close_21
        btnEliminarAusencia.Location = New Point(340, 13)
        btnEliminarAusencia.Name = "btnEliminarAusencia"
        btnEliminarAusencia.Size = New Size(23, 23)
        btnEliminarAusencia.TabIndex = 17
        btnEliminarAusencia.UseVisualStyleBackColor = False
        ' 
        ' lbFilaAusencia
        ' 
        lbFilaAusencia.BorderStyle = BorderStyle.FixedSingle
        lbFilaAusencia.Location = New Point(6, 17)
        lbFilaAusencia.Name = "lbFilaAusencia"
        lbFilaAusencia.Size = New Size(42, 15)
        lbFilaAusencia.TabIndex = 2
        lbFilaAusencia.Visible = False
        ' 
        ' lvAusencia
        ' 
        lvAusencia.Columns.AddRange(New ColumnHeader() {ColumnHeader2, ColumnHeader3, ColumnHeader1})
        lvAusencia.FullRowSelect = True
        lvAusencia.GridLines = True
        lvAusencia.HideSelection = False
        lvAusencia.Location = New Point(5, 42)
        lvAusencia.Name = "lvAusencia"
        lvAusencia.Size = New Size(402, 232)
        lvAusencia.TabIndex = 14
        lvAusencia.UseCompatibleStateImageBehavior = False
        lvAusencia.View = View.Details
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = ""
        ColumnHeader2.Width = 0
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Fecha"
        ColumnHeader3.Width = 80
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "Jornada"
        ColumnHeader1.Width = 300
        ' 
        ' btnAñadirAusencia
        ' 
        btnAñadirAusencia.BackColor = SystemColors.Control
        btnAñadirAusencia.Image = My.Resources.Resources.list_add_5
        btnAñadirAusencia.Location = New Point(384, 13)
        btnAñadirAusencia.Name = "btnAñadirAusencia"
        btnAñadirAusencia.Size = New Size(23, 23)
        btnAñadirAusencia.TabIndex = 15
        btnAñadirAusencia.UseVisualStyleBackColor = False
        ' 
        ' btnModificarAusencia
        ' 
        btnModificarAusencia.BackColor = SystemColors.Control
        btnModificarAusencia.Image = My.Resources.Resources.system_quick_restart
        btnModificarAusencia.Location = New Point(362, 13)
        btnModificarAusencia.Name = "btnModificarAusencia"
        btnModificarAusencia.Size = New Size(23, 23)
        btnModificarAusencia.TabIndex = 16
        btnModificarAusencia.UseVisualStyleBackColor = False
        ' 
        ' lbidGrupo
        ' 
        lbidGrupo.BorderStyle = BorderStyle.FixedSingle
        lbidGrupo.Location = New Point(56, 348)
        lbidGrupo.Name = "lbidGrupo"
        lbidGrupo.Size = New Size(46, 15)
        lbidGrupo.TabIndex = 2
        lbidGrupo.Visible = False
        ' 
        ' btnAnterior
        ' 
        btnAnterior.Image = My.Resources.Resources._1leftarrow
        btnAnterior.Location = New Point(6, 52)
        btnAnterior.Name = "btnAnterior"
        btnAnterior.Size = New Size(21, 23)
        btnAnterior.TabIndex = 61
        btnAnterior.UseVisualStyleBackColor = True
        ' 
        ' btnSiguiente
        ' 
        btnSiguiente.Image = My.Resources.Resources.arrow_right
        btnSiguiente.Location = New Point(397, 52)
        btnSiguiente.Name = "btnSiguiente"
        btnSiguiente.Size = New Size(21, 23)
        btnSiguiente.TabIndex = 61
        btnSiguiente.UseVisualStyleBackColor = True
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnImprimirDiplomas})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(427, 25)
        ToolStrip1.TabIndex = 62
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' btnImprimirDiplomas
        ' 
        btnImprimirDiplomas.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnImprimirDiplomas.Image = My.Resources.Resources.bookmark_5
        btnImprimirDiplomas.ImageTransparentColor = Color.Magenta
        btnImprimirDiplomas.Name = "btnImprimirDiplomas"
        btnImprimirDiplomas.Size = New Size(23, 22)
        btnImprimirDiplomas.Text = "Imprimir diploma"
        ' 
        ' Label7
        ' 
        Label7.BackColor = Color.Aqua
        Label7.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.Black
        Label7.Location = New Point(1, 25)
        Label7.Name = "Label7"
        Label7.Size = New Size(417, 16)
        Label7.TabIndex = 98
        Label7.Text = "Ausencias"
        Label7.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' frmEditarGrupoAlumno
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(427, 363)
        Controls.Add(Label7)
        Controls.Add(ToolStrip1)
        Controls.Add(lbidGrupo)
        Controls.Add(lbFila)
        Controls.Add(btnSiguiente)
        Controls.Add(btnAnterior)
        Controls.Add(GroupBox3)
        Controls.Add(Panel1)
        Controls.Add(lbAlumno)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmEditarGrupoAlumno"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Alumno"
        GroupBox3.ResumeLayout(False)
        pnEditarAusencia.ResumeLayout(False)
        pnEditarAusencia.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lbAlumno As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbFila As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents pnEditarAusencia As GroupBox
    Friend WithEvents btnCancelarMaterial As Button
    Friend WithEvents btnAceptarMaterial As Button
    Friend WithEvents txtFechaAusencia As TextBox
    Friend WithEvents btnEliminarAusencia As Button
    Friend WithEvents lbFilaAusencia As Label
    Friend WithEvents lvAusencia As ListView
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents btnAñadirAusencia As Button
    Friend WithEvents btnModificarAusencia As Button
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents txtJornadaAusencia As ComboBox
    Friend WithEvents lbidGrupo As Label
    Friend WithEvents btnAnterior As Button
    Friend WithEvents btnSiguiente As Button
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnImprimirDiplomas As ToolStripButton
    Friend WithEvents Label7 As Label
End Class
