<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubirDocumento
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
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DescomponerFicheroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoDescomponerFicheroToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.pnTipoDocumentacion = New System.Windows.Forms.Panel()
        Me.pnSelecControl = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnAñadir = New System.Windows.Forms.Button()
        Me.ofdBuscar = New System.Windows.Forms.OpenFileDialog()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.gbCorreoElectronico = New System.Windows.Forms.GroupBox()
        Me.txtCorreoElectronico = New System.Windows.Forms.TextBox()
        Me.chEnviarCorreoElectronico = New System.Windows.Forms.CheckBox()
        Me.cmsMenu.SuspendLayout()
        Me.pnTipoDocumentacion.SuspendLayout()
        Me.gbCorreoElectronico.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvListado
        '
        Me.lvListado.AllowDrop = True
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvListado.ContextMenuStrip = Me.cmsMenu
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(4, 82)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(638, 413)
        Me.lvListado.TabIndex = 63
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
        Me.ColumnHeader2.Width = 580
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ND"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 30
        '
        'cmsMenu
        '
        Me.cmsMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DescomponerFicheroToolStripMenuItem, Me.NoDescomponerFicheroToolStripMenuItem})
        Me.cmsMenu.Name = "cmsMenu"
        Me.cmsMenu.Size = New System.Drawing.Size(207, 48)
        '
        'DescomponerFicheroToolStripMenuItem
        '
        Me.DescomponerFicheroToolStripMenuItem.Name = "DescomponerFicheroToolStripMenuItem"
        Me.DescomponerFicheroToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.DescomponerFicheroToolStripMenuItem.Text = "Descomponer fichero"
        '
        'NoDescomponerFicheroToolStripMenuItem
        '
        Me.NoDescomponerFicheroToolStripMenuItem.Name = "NoDescomponerFicheroToolStripMenuItem"
        Me.NoDescomponerFicheroToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.NoDescomponerFicheroToolStripMenuItem.Text = "No descomponer fichero"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(616, 518)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 78
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'pnTipoDocumentacion
        '
        Me.pnTipoDocumentacion.Controls.Add(Me.pnSelecControl)
        Me.pnTipoDocumentacion.Location = New System.Drawing.Point(4, 49)
        Me.pnTipoDocumentacion.Name = "pnTipoDocumentacion"
        Me.pnTipoDocumentacion.Size = New System.Drawing.Size(638, 31)
        Me.pnTipoDocumentacion.TabIndex = 44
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
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(4, 80)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(638, 2)
        Me.Panel1.TabIndex = 80
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Fuchsia
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(4, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(638, 19)
        Me.Label7.TabIndex = 81
        Me.Label7.Text = "Carga de documentación"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAñadir
        '
        Me.btnAñadir.Image = My.Resources.Resources.list_add_5
        Me.btnAñadir.Location = New System.Drawing.Point(614, 82)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(27, 23)
        Me.btnAñadir.TabIndex = 82
        Me.btnAñadir.UseVisualStyleBackColor = True
        '
        'ofdBuscar
        '
        Me.ofdBuscar.FileName = "OpenFileDialog1"
        Me.ofdBuscar.Multiselect = True
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(63, 26)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(580, 21)
        Me.txtActividad.TabIndex = 99
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(7, 29)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 13)
        Me.Label22.TabIndex = 98
        Me.Label22.Text = "Actividad:"
        '
        'gbCorreoElectronico
        '
        Me.gbCorreoElectronico.Controls.Add(Me.txtCorreoElectronico)
        Me.gbCorreoElectronico.Location = New System.Drawing.Point(5, 497)
        Me.gbCorreoElectronico.Name = "gbCorreoElectronico"
        Me.gbCorreoElectronico.Size = New System.Drawing.Size(636, 45)
        Me.gbCorreoElectronico.TabIndex = 100
        Me.gbCorreoElectronico.TabStop = False
        Me.gbCorreoElectronico.Visible = False
        '
        'txtCorreoElectronico
        '
        Me.txtCorreoElectronico.Location = New System.Drawing.Point(25, 18)
        Me.txtCorreoElectronico.Name = "txtCorreoElectronico"
        Me.txtCorreoElectronico.Size = New System.Drawing.Size(556, 20)
        Me.txtCorreoElectronico.TabIndex = 0
        '
        'chEnviarCorreoElectronico
        '
        Me.chEnviarCorreoElectronico.AutoSize = True
        Me.chEnviarCorreoElectronico.Checked = True
        Me.chEnviarCorreoElectronico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chEnviarCorreoElectronico.Location = New System.Drawing.Point(9, 497)
        Me.chEnviarCorreoElectronico.Name = "chEnviarCorreoElectronico"
        Me.chEnviarCorreoElectronico.Size = New System.Drawing.Size(221, 17)
        Me.chEnviarCorreoElectronico.TabIndex = 0
        Me.chEnviarCorreoElectronico.Text = "Enviar por correo electrinico a la empresa"
        Me.chEnviarCorreoElectronico.UseVisualStyleBackColor = True
        Me.chEnviarCorreoElectronico.Visible = False
        '
        'frmSubirDocumento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(647, 546)
        Me.Controls.Add(Me.chEnviarCorreoElectronico)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.gbCorreoElectronico)
        Me.Controls.Add(Me.txtActividad)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.btnAñadir)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnTipoDocumentacion)
        Me.Controls.Add(Me.lvListado)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmSubirDocumento"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Subir Documento"
        Me.cmsMenu.ResumeLayout(False)
        Me.pnTipoDocumentacion.ResumeLayout(False)
        Me.gbCorreoElectronico.ResumeLayout(False)
        Me.gbCorreoElectronico.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents btnAceptar As Button
    Friend WithEvents pnTipoDocumentacion As Panel
    Friend WithEvents pnSelecControl As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents btnAñadir As Button
    Friend WithEvents ofdBuscar As OpenFileDialog
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents gbCorreoElectronico As GroupBox
    Friend WithEvents txtCorreoElectronico As TextBox
    Friend WithEvents chEnviarCorreoElectronico As CheckBox
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents cmsMenu As ContextMenuStrip
    Friend WithEvents DescomponerFicheroToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NoDescomponerFicheroToolStripMenuItem As ToolStripMenuItem
End Class
