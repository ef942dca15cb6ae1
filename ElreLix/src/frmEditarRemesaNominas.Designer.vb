<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarRemesaNominas
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtTotalRemesa = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btmImpListado = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pn2 = New System.Windows.Forms.GroupBox()
        Me.btnBuscarRuta = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSufijo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNombreFichero = New System.Windows.Forms.TextBox()
        Me.txtRutaFichero = New System.Windows.Forms.TextBox()
        Me.btnAceptarPartida = New System.Windows.Forms.Button()
        Me.chTodos = New System.Windows.Forms.CheckBox()
        Me.pn1 = New System.Windows.Forms.GroupBox()
        Me.lbId = New System.Windows.Forms.Label()
        Me.txtNombreBanco = New System.Windows.Forms.TextBox()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCuentas = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ToolStrip1.SuspendLayout()
        Me.pn2.SuspendLayout()
        Me.pn1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTotalRemesa
        '
        Me.txtTotalRemesa.BackColor = System.Drawing.Color.White
        Me.txtTotalRemesa.Location = New System.Drawing.Point(569, 561)
        Me.txtTotalRemesa.Name = "txtTotalRemesa"
        Me.txtTotalRemesa.Size = New System.Drawing.Size(102, 18)
        Me.txtTotalRemesa.TabIndex = 49
        Me.txtTotalRemesa.Text = "0"
        Me.txtTotalRemesa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btmImpListado, Me.btnGuardarPdf, Me.ToolStripSeparator2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(700, 25)
        Me.ToolStrip1.TabIndex = 48
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btmImpListado
        '
        Me.btmImpListado.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btmImpListado.Image = My.Resources.Resources.document_print_4
        Me.btmImpListado.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btmImpListado.Name = "btmImpListado"
        Me.btmImpListado.Size = New System.Drawing.Size(23, 22)
        Me.btmImpListado.Text = "Imprimir remesa"
        '
        'btnGuardarPdf
        '
        Me.btnGuardarPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnGuardarPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnGuardarPdf.Name = "btnGuardarPdf"
        Me.btnGuardarPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnGuardarPdf.Text = "Guardar en PDF"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(494, 564)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Total remesa:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pn2
        '
        Me.pn2.Controls.Add(Me.btnBuscarRuta)
        Me.pn2.Controls.Add(Me.Label6)
        Me.pn2.Controls.Add(Me.Label5)
        Me.pn2.Controls.Add(Me.txtSufijo)
        Me.pn2.Controls.Add(Me.Label3)
        Me.pn2.Controls.Add(Me.txtNombreFichero)
        Me.pn2.Controls.Add(Me.txtRutaFichero)
        Me.pn2.Location = New System.Drawing.Point(6, 585)
        Me.pn2.Name = "pn2"
        Me.pn2.Size = New System.Drawing.Size(687, 66)
        Me.pn2.TabIndex = 46
        Me.pn2.TabStop = False
        '
        'btnBuscarRuta
        '
        Me.btnBuscarRuta.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarRuta.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarRuta.Location = New System.Drawing.Point(661, 16)
        Me.btnBuscarRuta.Name = "btnBuscarRuta"
        Me.btnBuscarRuta.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarRuta.TabIndex = 29
        Me.btnBuscarRuta.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(459, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Sufijo:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Nombre de fichero:"
        '
        'txtSufijo
        '
        Me.txtSufijo.Location = New System.Drawing.Point(501, 42)
        Me.txtSufijo.Name = "txtSufijo"
        Me.txtSufijo.Size = New System.Drawing.Size(32, 20)
        Me.txtSufijo.TabIndex = 0
        Me.txtSufijo.Text = "000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Ruta de fichero:"
        '
        'txtNombreFichero
        '
        Me.txtNombreFichero.Location = New System.Drawing.Point(111, 42)
        Me.txtNombreFichero.Name = "txtNombreFichero"
        Me.txtNombreFichero.Size = New System.Drawing.Size(324, 20)
        Me.txtNombreFichero.TabIndex = 0
        '
        'txtRutaFichero
        '
        Me.txtRutaFichero.Location = New System.Drawing.Point(111, 16)
        Me.txtRutaFichero.Name = "txtRutaFichero"
        Me.txtRutaFichero.Size = New System.Drawing.Size(554, 20)
        Me.txtRutaFichero.TabIndex = 0
        '
        'btnAceptarPartida
        '
        Me.btnAceptarPartida.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptarPartida.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptarPartida.Location = New System.Drawing.Point(673, 630)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Size = New System.Drawing.Size(23, 23)
        Me.btnAceptarPartida.TabIndex = 30
        Me.btnAceptarPartida.UseVisualStyleBackColor = False
        '
        'chTodos
        '
        Me.chTodos.AutoSize = True
        Me.chTodos.Checked = True
        Me.chTodos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chTodos.Location = New System.Drawing.Point(11, 562)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(56, 17)
        Me.chTodos.TabIndex = 45
        Me.chTodos.Text = "Todos"
        Me.chTodos.UseVisualStyleBackColor = True
        '
        'pn1
        '
        Me.pn1.Controls.Add(Me.lbId)
        Me.pn1.Controls.Add(Me.txtNombreBanco)
        Me.pn1.Controls.Add(Me.txtFecha)
        Me.pn1.Controls.Add(Me.Label1)
        Me.pn1.Controls.Add(Me.txtCuentas)
        Me.pn1.Controls.Add(Me.Label4)
        Me.pn1.Location = New System.Drawing.Point(6, 29)
        Me.pn1.Name = "pn1"
        Me.pn1.Size = New System.Drawing.Size(687, 42)
        Me.pn1.TabIndex = 44
        Me.pn1.TabStop = False
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(588, 5)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(44, 13)
        Me.lbId.TabIndex = 26
        Me.lbId.Visible = False
        '
        'txtNombreBanco
        '
        Me.txtNombreBanco.Enabled = False
        Me.txtNombreBanco.Location = New System.Drawing.Point(281, 16)
        Me.txtNombreBanco.Name = "txtNombreBanco"
        Me.txtNombreBanco.Size = New System.Drawing.Size(275, 20)
        Me.txtNombreBanco.TabIndex = 25
        '
        'txtFecha
        '
        Me.txtFecha.Location = New System.Drawing.Point(607, 15)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(74, 20)
        Me.txtFecha.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(565, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Fecha:"
        '
        'txtCuentas
        '
        Me.txtCuentas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtCuentas.FormattingEnabled = True
        Me.txtCuentas.Items.AddRange(New Object() {""})
        Me.txtCuentas.Location = New System.Drawing.Point(101, 15)
        Me.txtCuentas.Name = "txtCuentas"
        Me.txtCuentas.Size = New System.Drawing.Size(177, 21)
        Me.txtCuentas.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Cuenta Bancaria:"
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader11, Me.ColumnHeader13, Me.ColumnHeader14})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(6, 77)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(687, 482)
        Me.lvListado.TabIndex = 43
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 17
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Vencimiento"
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Obrero"
        Me.ColumnHeader11.Width = 250
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "IBAN obrero"
        Me.ColumnHeader13.Width = 200
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Importe"
        Me.ColumnHeader14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader14.Width = 100
        '
        'frmEditarRemesaNominas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(700, 655)
        Me.Controls.Add(Me.btnAceptarPartida)
        Me.Controls.Add(Me.txtTotalRemesa)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.pn2)
        Me.Controls.Add(Me.chTodos)
        Me.Controls.Add(Me.pn1)
        Me.Controls.Add(Me.lvListado)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarRemesaNominas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Remesa pago Nominas"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pn2.ResumeLayout(False)
        Me.pn2.PerformLayout()
        Me.pn1.ResumeLayout(False)
        Me.pn1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTotalRemesa As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btmImpListado As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents Label2 As Label
    Friend WithEvents pn2 As GroupBox
    Friend WithEvents btnAceptarPartida As Button
    Friend WithEvents btnBuscarRuta As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtSufijo As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtNombreFichero As TextBox
    Friend WithEvents txtRutaFichero As TextBox
    Friend WithEvents chTodos As CheckBox
    Friend WithEvents pn1 As GroupBox
    Friend WithEvents lbId As Label
    Friend WithEvents txtNombreBanco As TextBox
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtCuentas As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader13 As ColumnHeader
    Friend WithEvents ColumnHeader14 As ColumnHeader
End Class
