<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarAsiento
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
        Me.PnAsiento = New System.Windows.Forms.Panel()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.txtActividad = New System.Windows.Forms.ComboBox()
        Me.txtTipoDocumento = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnAñadir = New System.Windows.Forms.ToolStripButton()
        Me.btnEliminar = New System.Windows.Forms.ToolStripButton()
        Me.btnProcesos = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AperturaEjercicioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AmortizacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CierreEjercicioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnImportarExcel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInterprete = New System.Windows.Forms.ToolStripButton()
        Me.btnVistaPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnAnexarDocumento = New System.Windows.Forms.ToolStripButton()
        Me.chBloqueo = New System.Windows.Forms.CheckBox()
        Me.ofdAnexarDocumento = New System.Windows.Forms.OpenFileDialog()
        Me.gb1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PnAsiento
        '
        Me.PnAsiento.BackColor = System.Drawing.Color.White
        Me.PnAsiento.Location = New System.Drawing.Point(0, 74)
        Me.PnAsiento.Name = "PnAsiento"
        Me.PnAsiento.Size = New System.Drawing.Size(1087, 288)
        Me.PnAsiento.TabIndex = 0
        '
        'gb1
        '
        Me.gb1.Controls.Add(Me.lbDestino)
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.txtTipoDocumento)
        Me.gb1.Controls.Add(Me.Label1)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Location = New System.Drawing.Point(7, 28)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(1072, 40)
        Me.gb1.TabIndex = 71
        Me.gb1.TabStop = False
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(48, 0)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(100, 16)
        Me.lbDestino.TabIndex = 70
        Me.lbDestino.Visible = False
        '
        'txtActividad
        '
        Me.txtActividad.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtActividad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtActividad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtActividad.FormattingEnabled = True
        Me.txtActividad.Location = New System.Drawing.Point(60, 13)
        Me.txtActividad.Name = "txtActividad"
        Me.txtActividad.Size = New System.Drawing.Size(727, 21)
        Me.txtActividad.TabIndex = 14
        Me.txtActividad.TabStop = False
        '
        'txtTipoDocumento
        '
        Me.txtTipoDocumento.BackColor = System.Drawing.Color.White
        Me.txtTipoDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtTipoDocumento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtTipoDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoDocumento.ForeColor = System.Drawing.Color.Blue
        Me.txtTipoDocumento.FormattingEnabled = True
        Me.txtTipoDocumento.Items.AddRange(New Object() {"Fact. Recibida", "Fact. Expedida", "Nomina", "Apunte", "Capital Mobiliario"})
        Me.txtTipoDocumento.Location = New System.Drawing.Point(897, 13)
        Me.txtTipoDocumento.Name = "txtTipoDocumento"
        Me.txtTipoDocumento.Size = New System.Drawing.Size(165, 21)
        Me.txtTipoDocumento.TabIndex = 69
        Me.txtTipoDocumento.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(808, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Tipo de asiento:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 9
        Me.Label15.Text = "Actividad:"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAñadir, Me.btnEliminar, Me.btnProcesos, Me.btnImportarExcel, Me.ToolStripSeparator1, Me.btnInterprete, Me.btnVistaPdf, Me.btnAnexarDocumento})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1091, 25)
        Me.ToolStrip1.TabIndex = 72
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnAñadir
        '
        Me.btnAñadir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAñadir.Image = Global.ElreLix.My.Resources.Resources.list_add
        Me.btnAñadir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Size = New System.Drawing.Size(23, 22)
        Me.btnAñadir.Text = "Nuevo"
        Me.btnAñadir.Visible = False
        '
        'btnEliminar
        '
        Me.btnEliminar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEliminar.Image = Global.ElreLix.My.Resources.Resources.dialog_close_2
        Me.btnEliminar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(23, 22)
        Me.btnEliminar.Text = "Eliminar"
        Me.btnEliminar.Visible = False
        '
        'btnProcesos
        '
        Me.btnProcesos.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnProcesos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnProcesos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AperturaEjercicioToolStripMenuItem, Me.AmortizacionesToolStripMenuItem, Me.CierreEjercicioToolStripMenuItem})
        Me.btnProcesos.Image = Global.ElreLix.My.Resources.Resources.application_vnd_openxmlformats_officedocument_spreadseetml_sheet
        Me.btnProcesos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnProcesos.Name = "btnProcesos"
        Me.btnProcesos.Size = New System.Drawing.Size(29, 22)
        Me.btnProcesos.Visible = False
        '
        'AperturaEjercicioToolStripMenuItem
        '
        Me.AperturaEjercicioToolStripMenuItem.Name = "AperturaEjercicioToolStripMenuItem"
        Me.AperturaEjercicioToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.AperturaEjercicioToolStripMenuItem.Text = "Apertura ejercicio"
        '
        'AmortizacionesToolStripMenuItem
        '
        Me.AmortizacionesToolStripMenuItem.Name = "AmortizacionesToolStripMenuItem"
        Me.AmortizacionesToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.AmortizacionesToolStripMenuItem.Text = "Amortizaciones"
        '
        'CierreEjercicioToolStripMenuItem
        '
        Me.CierreEjercicioToolStripMenuItem.Name = "CierreEjercicioToolStripMenuItem"
        Me.CierreEjercicioToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.CierreEjercicioToolStripMenuItem.Text = "Cierre ejercicio"
        '
        'btnImportarExcel
        '
        Me.btnImportarExcel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnImportarExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImportarExcel.Image = Global.ElreLix.My.Resources.Resources.importar_excel_24
        Me.btnImportarExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImportarExcel.Name = "btnImportarExcel"
        Me.btnImportarExcel.Size = New System.Drawing.Size(23, 22)
        Me.btnImportarExcel.Text = "Importar libro de facturas en excel"
        Me.btnImportarExcel.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        Me.ToolStripSeparator1.Visible = False
        '
        'btnInterprete
        '
        Me.btnInterprete.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnInterprete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInterprete.Image = Global.ElreLix.My.Resources.Resources.edit_find_and_replace_2
        Me.btnInterprete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInterprete.Name = "btnInterprete"
        Me.btnInterprete.Size = New System.Drawing.Size(23, 22)
        Me.btnInterprete.Text = "Interpretación de documentos"
        Me.btnInterprete.Visible = False
        '
        'btnVistaPdf
        '
        Me.btnVistaPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnVistaPdf.Image = Global.ElreLix.My.Resources.Resources.pdfview
        Me.btnVistaPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnVistaPdf.Name = "btnVistaPdf"
        Me.btnVistaPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnVistaPdf.Text = "Ver documento"
        Me.btnVistaPdf.Visible = False
        '
        'btnAnexarDocumento
        '
        Me.btnAnexarDocumento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAnexarDocumento.Image = Global.ElreLix.My.Resources.Resources.document_revert_2
        Me.btnAnexarDocumento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAnexarDocumento.Name = "btnAnexarDocumento"
        Me.btnAnexarDocumento.Size = New System.Drawing.Size(23, 22)
        Me.btnAnexarDocumento.Text = "Anexar documento"
        Me.btnAnexarDocumento.Visible = False
        '
        'chBloqueo
        '
        Me.chBloqueo.AutoSize = True
        Me.chBloqueo.Checked = True
        Me.chBloqueo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chBloqueo.Location = New System.Drawing.Point(13, 347)
        Me.chBloqueo.Name = "chBloqueo"
        Me.chBloqueo.Size = New System.Drawing.Size(65, 17)
        Me.chBloqueo.TabIndex = 73
        Me.chBloqueo.Text = "Bloqueo"
        Me.chBloqueo.UseVisualStyleBackColor = True
        Me.chBloqueo.Visible = False
        '
        'frmEditarAsiento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1091, 369)
        Me.Controls.Add(Me.chBloqueo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.PnAsiento)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarAsiento"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar Asiento"
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PnAsiento As System.Windows.Forms.Panel
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents txtTipoDocumento As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lbDestino As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents btnImportarExcel As ToolStripButton
    Friend WithEvents btnProcesos As ToolStripDropDownButton
    Friend WithEvents AperturaEjercicioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CierreEjercicioToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents AmortizacionesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents btnInterprete As ToolStripButton
    Friend WithEvents btnVistaPdf As ToolStripButton
    Friend WithEvents btnAnexarDocumento As ToolStripButton
    Friend WithEvents ofdAnexarDocumento As OpenFileDialog
End Class
