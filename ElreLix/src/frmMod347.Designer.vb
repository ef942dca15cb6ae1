<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMod347
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnPresentacionTemenatica = New System.Windows.Forms.ToolStripButton()
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnConsultaAEAT = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtCasilla06 = New System.Windows.Forms.TextBox()
        Me.txtCasilla05 = New System.Windows.Forms.TextBox()
        Me.txtCasilla04 = New System.Windows.Forms.TextBox()
        Me.txtCasilla03 = New System.Windows.Forms.TextBox()
        Me.txtCasilla02 = New System.Windows.Forms.TextBox()
        Me.txtCasilla01 = New System.Windows.Forms.TextBox()
        Me.txtNombreEmpresa = New System.Windows.Forms.TextBox()
        Me.txtCifEmpresa = New System.Windows.Forms.TextBox()
        Me.txtEjercicio = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmsModelo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CartaDeComprobacionEnPdfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.cmsModelo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(745, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 38
        Me.Label1.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(800, 30)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(54, 20)
        Me.udEjercicio.TabIndex = 37
        Me.udEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPresentacionTemenatica, Me.btnImprimir, Me.btnPdf, Me.btnConsultaAEAT})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(867, 25)
        Me.ToolStrip1.TabIndex = 34
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnPresentacionTemenatica
        '
        Me.btnPresentacionTemenatica.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPresentacionTemenatica.Image = My.Resources.Resources.aeat_16
        Me.btnPresentacionTemenatica.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPresentacionTemenatica.Name = "btnPresentacionTemenatica"
        Me.btnPresentacionTemenatica.Size = New System.Drawing.Size(23, 22)
        Me.btnPresentacionTemenatica.Text = "Presentación telematica"
        '
        'btnImprimir
        '
        Me.btnImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimir.Image = My.Resources.Resources.document_print_4
        Me.btnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btnImprimir.Text = "Imprimir"
        '
        'btnPdf
        '
        Me.btnPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPdf.Name = "btnPdf"
        Me.btnPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnPdf.Text = "guardar en Pdf"
        '
        'btnConsultaAEAT
        '
        Me.btnConsultaAEAT.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btnConsultaAEAT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConsultaAEAT.Image = My.Resources.Resources.consultaAeat_24
        Me.btnConsultaAEAT.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConsultaAEAT.Name = "btnConsultaAEAT"
        Me.btnConsultaAEAT.Size = New System.Drawing.Size(23, 22)
        Me.btnConsultaAEAT.Text = "Consulta AEAT"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(4, 32)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(855, 590)
        Me.TabControl1.TabIndex = 33
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.Controls.Add(Me.txtCasilla06)
        Me.TabPage2.Controls.Add(Me.txtCasilla05)
        Me.TabPage2.Controls.Add(Me.txtCasilla04)
        Me.TabPage2.Controls.Add(Me.txtCasilla03)
        Me.TabPage2.Controls.Add(Me.txtCasilla02)
        Me.TabPage2.Controls.Add(Me.txtCasilla01)
        Me.TabPage2.Controls.Add(Me.txtNombreEmpresa)
        Me.TabPage2.Controls.Add(Me.txtCifEmpresa)
        Me.TabPage2.Controls.Add(Me.txtEjercicio)
        Me.TabPage2.Controls.Add(Me.PictureBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(847, 564)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Página 1"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtCasilla06
        '
        Me.txtCasilla06.BackColor = System.Drawing.Color.White
        Me.txtCasilla06.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCasilla06.Enabled = False
        Me.txtCasilla06.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla06.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla06.Location = New System.Drawing.Point(618, 605)
        Me.txtCasilla06.Name = "txtCasilla06"
        Me.txtCasilla06.Size = New System.Drawing.Size(157, 20)
        Me.txtCasilla06.TabIndex = 52
        Me.txtCasilla06.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla05
        '
        Me.txtCasilla05.BackColor = System.Drawing.Color.White
        Me.txtCasilla05.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla05.Enabled = False
        Me.txtCasilla05.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla05.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla05.Location = New System.Drawing.Point(654, 757)
        Me.txtCasilla05.Name = "txtCasilla05"
        Me.txtCasilla05.Size = New System.Drawing.Size(121, 13)
        Me.txtCasilla05.TabIndex = 52
        Me.txtCasilla05.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla04
        '
        Me.txtCasilla04.BackColor = System.Drawing.Color.White
        Me.txtCasilla04.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtCasilla04.Enabled = False
        Me.txtCasilla04.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla04.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla04.Location = New System.Drawing.Point(654, 714)
        Me.txtCasilla04.Name = "txtCasilla04"
        Me.txtCasilla04.Size = New System.Drawing.Size(121, 13)
        Me.txtCasilla04.TabIndex = 52
        Me.txtCasilla04.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla03
        '
        Me.txtCasilla03.BackColor = System.Drawing.Color.White
        Me.txtCasilla03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCasilla03.Enabled = False
        Me.txtCasilla03.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla03.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla03.Location = New System.Drawing.Point(618, 583)
        Me.txtCasilla03.Name = "txtCasilla03"
        Me.txtCasilla03.Size = New System.Drawing.Size(157, 20)
        Me.txtCasilla03.TabIndex = 52
        Me.txtCasilla03.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla02
        '
        Me.txtCasilla02.BackColor = System.Drawing.Color.White
        Me.txtCasilla02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCasilla02.Enabled = False
        Me.txtCasilla02.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla02.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla02.Location = New System.Drawing.Point(618, 561)
        Me.txtCasilla02.Name = "txtCasilla02"
        Me.txtCasilla02.Size = New System.Drawing.Size(157, 20)
        Me.txtCasilla02.TabIndex = 52
        Me.txtCasilla02.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla01
        '
        Me.txtCasilla01.BackColor = System.Drawing.Color.White
        Me.txtCasilla01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCasilla01.Enabled = False
        Me.txtCasilla01.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCasilla01.ForeColor = System.Drawing.Color.Black
        Me.txtCasilla01.Location = New System.Drawing.Point(618, 540)
        Me.txtCasilla01.Name = "txtCasilla01"
        Me.txtCasilla01.Size = New System.Drawing.Size(157, 20)
        Me.txtCasilla01.TabIndex = 52
        Me.txtCasilla01.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNombreEmpresa
        '
        Me.txtNombreEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNombreEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNombreEmpresa.Location = New System.Drawing.Point(46, 297)
        Me.txtNombreEmpresa.Name = "txtNombreEmpresa"
        Me.txtNombreEmpresa.Size = New System.Drawing.Size(410, 21)
        Me.txtNombreEmpresa.TabIndex = 40
        '
        'txtCifEmpresa
        '
        Me.txtCifEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCifEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCifEmpresa.Location = New System.Drawing.Point(46, 268)
        Me.txtCifEmpresa.Name = "txtCifEmpresa"
        Me.txtCifEmpresa.Size = New System.Drawing.Size(129, 21)
        Me.txtCifEmpresa.TabIndex = 51
        '
        'txtEjercicio
        '
        Me.txtEjercicio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEjercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEjercicio.Location = New System.Drawing.Point(711, 308)
        Me.txtEjercicio.Name = "txtEjercicio"
        Me.txtEjercicio.Size = New System.Drawing.Size(67, 20)
        Me.txtEjercicio.TabIndex = 39
        Me.txtEjercicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.Modelo_347_Página_1
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(820, 1044)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lvListado)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(847, 564)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Relación de operaciones"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'lvListado
        '
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader2, Me.ColumnHeader5, Me.ColumnHeader9, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader10})
        Me.lvListado.ContextMenuStrip = Me.cmsModelo
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.HideSelection = False
        Me.lvListado.Location = New System.Drawing.Point(0, 0)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(847, 561)
        Me.lvListado.TabIndex = 63
        Me.lvListado.UseCompatibleStateImageBehavior = False
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "NIF"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Nombre/Razon social"
        Me.ColumnHeader4.Width = 260
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Prov."
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 40
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Clave"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 40
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "1º Trimestre"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "2º Trimestre"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 80
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "3º Trimestre"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "4º Trimestre"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader8.Width = 80
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Total"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 80
        '
        'cmsModelo
        '
        Me.cmsModelo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CartaDeComprobacionEnPdfToolStripMenuItem})
        Me.cmsModelo.Name = "cmsModelo"
        Me.cmsModelo.Size = New System.Drawing.Size(237, 26)
        '
        'CartaDeComprobacionEnPdfToolStripMenuItem
        '
        Me.CartaDeComprobacionEnPdfToolStripMenuItem.Name = "CartaDeComprobacionEnPdfToolStripMenuItem"
        Me.CartaDeComprobacionEnPdfToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.CartaDeComprobacionEnPdfToolStripMenuItem.Text = "Carta de comprobacion en Pdf"
        '
        'frmMod347
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(867, 630)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMod347"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modelo 347"
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.cmsModelo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents udEjercicio As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnPresentacionTemenatica As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtCasilla06 As System.Windows.Forms.TextBox
    Friend WithEvents txtCasilla05 As System.Windows.Forms.TextBox
    Friend WithEvents txtCasilla04 As System.Windows.Forms.TextBox
    Friend WithEvents txtCasilla03 As System.Windows.Forms.TextBox
    Friend WithEvents txtCasilla02 As System.Windows.Forms.TextBox
    Friend WithEvents txtCasilla01 As System.Windows.Forms.TextBox
    Friend WithEvents txtNombreEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents txtCifEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents txtEjercicio As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents sfdPdf As System.Windows.Forms.SaveFileDialog
    Friend WithEvents cmsModelo As ContextMenuStrip
    Friend WithEvents CartaDeComprobacionEnPdfToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnConsultaAEAT As ToolStripButton
End Class
