<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmInformeProyecto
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnGuardarPdf = New System.Windows.Forms.ToolStripButton()
        Me.gb1 = New System.Windows.Forms.GroupBox()
        Me.lbActividad = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbFecha = New System.Windows.Forms.Label()
        Me.lbNumero = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gbCliente = New System.Windows.Forms.GroupBox()
        Me.lbCliente = New System.Windows.Forms.Label()
        Me.lbIdCliente = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbNombre = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lbTotalEstudio = New System.Windows.Forms.Label()
        Me.lbTotalEjecucion = New System.Windows.Forms.Label()
        Me.lbTotalDesfase = New System.Windows.Forms.Label()
        Me.lvComparativa = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lbRendimiento = New System.Windows.Forms.Label()
        Me.lvBalance = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbId = New System.Windows.Forms.Label()
        Me.sfdPdf = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStrip1.SuspendLayout()
        Me.gb1.SuspendLayout()
        Me.gbCliente.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Fuchsia
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(6, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(792, 18)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "Informe de Proyecto"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnImprimir, Me.btnGuardarPdf})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(804, 25)
        Me.ToolStrip1.TabIndex = 91
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnImprimir
        '
        Me.btnImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimir.Image = My.Resources.Resources.document_print_4
        Me.btnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btnImprimir.Text = "Imprimir factura"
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
        'gb1
        '
        Me.gb1.Controls.Add(Me.lbActividad)
        Me.gb1.Controls.Add(Me.Label15)
        Me.gb1.Controls.Add(Me.lbFecha)
        Me.gb1.Controls.Add(Me.lbNumero)
        Me.gb1.Controls.Add(Me.Label1)
        Me.gb1.Controls.Add(Me.Label3)
        Me.gb1.Location = New System.Drawing.Point(6, 49)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(792, 40)
        Me.gb1.TabIndex = 92
        Me.gb1.TabStop = False
        '
        'lbActividad
        '
        Me.lbActividad.AutoSize = True
        Me.lbActividad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbActividad.ForeColor = System.Drawing.Color.Blue
        Me.lbActividad.Location = New System.Drawing.Point(69, 16)
        Me.lbActividad.Name = "lbActividad"
        Me.lbActividad.Size = New System.Drawing.Size(50, 13)
        Me.lbActividad.TabIndex = 92
        Me.lbActividad.Text = "Ejemplo"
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
        'lbFecha
        '
        Me.lbFecha.AutoSize = True
        Me.lbFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFecha.ForeColor = System.Drawing.Color.Blue
        Me.lbFecha.Location = New System.Drawing.Point(700, 16)
        Me.lbFecha.Name = "lbFecha"
        Me.lbFecha.Size = New System.Drawing.Size(75, 13)
        Me.lbFecha.TabIndex = 9
        Me.lbFecha.Text = "20/10/1982"
        '
        'lbNumero
        '
        Me.lbNumero.AutoSize = True
        Me.lbNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNumero.ForeColor = System.Drawing.Color.Blue
        Me.lbNumero.Location = New System.Drawing.Point(555, 16)
        Me.lbNumero.Name = "lbNumero"
        Me.lbNumero.Size = New System.Drawing.Size(35, 13)
        Me.lbNumero.TabIndex = 9
        Me.lbNumero.Text = "1234"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(502, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Numero:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(654, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Fecha:"
        '
        'gbCliente
        '
        Me.gbCliente.Controls.Add(Me.lbCliente)
        Me.gbCliente.Controls.Add(Me.lbIdCliente)
        Me.gbCliente.Location = New System.Drawing.Point(405, 89)
        Me.gbCliente.Name = "gbCliente"
        Me.gbCliente.Size = New System.Drawing.Size(393, 46)
        Me.gbCliente.TabIndex = 93
        Me.gbCliente.TabStop = False
        Me.gbCliente.Text = "Cliente"
        '
        'lbCliente
        '
        Me.lbCliente.AutoSize = True
        Me.lbCliente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCliente.ForeColor = System.Drawing.Color.Blue
        Me.lbCliente.Location = New System.Drawing.Point(33, 21)
        Me.lbCliente.Name = "lbCliente"
        Me.lbCliente.Size = New System.Drawing.Size(50, 13)
        Me.lbCliente.TabIndex = 92
        Me.lbCliente.Text = "Ejemplo"
        '
        'lbIdCliente
        '
        Me.lbIdCliente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdCliente.Location = New System.Drawing.Point(110, 2)
        Me.lbIdCliente.Name = "lbIdCliente"
        Me.lbIdCliente.Size = New System.Drawing.Size(27, 15)
        Me.lbIdCliente.TabIndex = 85
        Me.lbIdCliente.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbNombre)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 89)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(393, 46)
        Me.GroupBox1.TabIndex = 94
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Nombre Proyecto"
        '
        'lbNombre
        '
        Me.lbNombre.AutoSize = True
        Me.lbNombre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNombre.ForeColor = System.Drawing.Color.Blue
        Me.lbNombre.Location = New System.Drawing.Point(23, 21)
        Me.lbNombre.Name = "lbNombre"
        Me.lbNombre.Size = New System.Drawing.Size(50, 13)
        Me.lbNombre.TabIndex = 92
        Me.lbNombre.Text = "Ejemplo"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 143)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(785, 389)
        Me.TabControl1.TabIndex = 95
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.lbTotalEstudio)
        Me.TabPage1.Controls.Add(Me.lbTotalEjecucion)
        Me.TabPage1.Controls.Add(Me.lbTotalDesfase)
        Me.TabPage1.Controls.Add(Me.lvComparativa)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(777, 363)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Comparativa"
        '
        'lbTotalEstudio
        '
        Me.lbTotalEstudio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalEstudio.Location = New System.Drawing.Point(481, 341)
        Me.lbTotalEstudio.Name = "lbTotalEstudio"
        Me.lbTotalEstudio.Size = New System.Drawing.Size(88, 17)
        Me.lbTotalEstudio.TabIndex = 69
        Me.lbTotalEstudio.Text = "0,00"
        Me.lbTotalEstudio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbTotalEjecucion
        '
        Me.lbTotalEjecucion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalEjecucion.Location = New System.Drawing.Point(571, 341)
        Me.lbTotalEjecucion.Name = "lbTotalEjecucion"
        Me.lbTotalEjecucion.Size = New System.Drawing.Size(88, 17)
        Me.lbTotalEjecucion.TabIndex = 69
        Me.lbTotalEjecucion.Text = "0,00"
        Me.lbTotalEjecucion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbTotalDesfase
        '
        Me.lbTotalDesfase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalDesfase.Location = New System.Drawing.Point(661, 341)
        Me.lbTotalDesfase.Name = "lbTotalDesfase"
        Me.lbTotalDesfase.Size = New System.Drawing.Size(88, 17)
        Me.lbTotalDesfase.TabIndex = 69
        Me.lbTotalDesfase.Text = "0,00"
        Me.lbTotalDesfase.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lvComparativa
        '
        Me.lvComparativa.CheckBoxes = True
        Me.lvComparativa.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader10})
        Me.lvComparativa.FullRowSelect = True
        Me.lvComparativa.GridLines = True
        Me.lvComparativa.HideSelection = False
        Me.lvComparativa.Location = New System.Drawing.Point(6, 6)
        Me.lvComparativa.Name = "lvComparativa"
        Me.lvComparativa.Size = New System.Drawing.Size(765, 334)
        Me.lvComparativa.TabIndex = 68
        Me.lvComparativa.UseCompatibleStateImageBehavior = False
        Me.lvComparativa.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Nombre tarea"
        Me.ColumnHeader2.Width = 470
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "C. Estudio"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "C. Ejecución"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 90
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Desfase"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 90
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.lbRendimiento)
        Me.TabPage2.Controls.Add(Me.lvBalance)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(777, 363)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Balance"
        '
        'lbRendimiento
        '
        Me.lbRendimiento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRendimiento.Location = New System.Drawing.Point(661, 343)
        Me.lbRendimiento.Name = "lbRendimiento"
        Me.lbRendimiento.Size = New System.Drawing.Size(88, 17)
        Me.lbRendimiento.TabIndex = 70
        Me.lbRendimiento.Text = "0,00"
        Me.lbRendimiento.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lvBalance
        '
        Me.lvBalance.CheckBoxes = True
        Me.lvBalance.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader9})
        Me.lvBalance.FullRowSelect = True
        Me.lvBalance.GridLines = True
        Me.lvBalance.HideSelection = False
        Me.lvBalance.Location = New System.Drawing.Point(6, 6)
        Me.lvBalance.Name = "lvBalance"
        Me.lvBalance.Size = New System.Drawing.Size(765, 334)
        Me.lvBalance.TabIndex = 69
        Me.lvBalance.UseCompatibleStateImageBehavior = False
        Me.lvBalance.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = ""
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Nombre tarea"
        Me.ColumnHeader6.Width = 650
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Importe"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader9.Width = 90
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(246, 30)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(27, 15)
        Me.lbId.TabIndex = 85
        Me.lbId.Visible = False
        '
        'sfdPdf
        '
        Me.sfdPdf.Filter = "Archivos pdf (*.pdf)|*.pdf"
        Me.sfdPdf.Title = "Guardar Pdf"
        '
        'frmInformeProyecto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(804, 547)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lbId)
        Me.Controls.Add(Me.gbCliente)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gb1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmInformeProyecto"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Informe Proyecto"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.gb1.ResumeLayout(False)
        Me.gb1.PerformLayout()
        Me.gbCliente.ResumeLayout(False)
        Me.gbCliente.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label2 As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnImprimir As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lbActividad As Label
    Friend WithEvents lbFecha As Label
    Friend WithEvents lbNumero As Label
    Friend WithEvents gbCliente As GroupBox
    Friend WithEvents lbCliente As Label
    Friend WithEvents lbIdCliente As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbNombre As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents lbId As Label
    Friend WithEvents lvComparativa As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents lbTotalEstudio As Label
    Friend WithEvents lbTotalEjecucion As Label
    Friend WithEvents lbTotalDesfase As Label
    Friend WithEvents lvBalance As ListView
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents lbRendimiento As Label
    Friend WithEvents sfdPdf As SaveFileDialog
End Class
