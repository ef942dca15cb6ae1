<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMod349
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnPresentacionTemenatica = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.udEjercicio = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPeriodo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCasilla01 = New System.Windows.Forms.TextBox()
        Me.txtCasilla02 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtCasilla03 = New System.Windows.Forms.TextBox()
        Me.txtCasilla04 = New System.Windows.Forms.TextBox()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPresentacionTemenatica})
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'btnPresentacionTemenatica
        '
        Me.btnPresentacionTemenatica.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPresentacionTemenatica.Image = My.Resources.Resources.aeat_16
        Me.btnPresentacionTemenatica.Name = "btnPresentacionTemenatica"
        Me.btnPresentacionTemenatica.Text = "Presentación telematica"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 35)
        Me.Label1.Text = "Ejercicio:"
        '
        'udEjercicio
        '
        Me.udEjercicio.Location = New System.Drawing.Point(75, 32)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2040, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2010, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.udEjercicio.Size = New System.Drawing.Size(54, 20)
        Me.udEjercicio.Value = New Decimal(New Integer() {2015, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(150, 35)
        Me.Label2.Text = "Periodo:"
        '
        'txtPeriodo
        '
        Me.txtPeriodo.Location = New System.Drawing.Point(205, 32)
        Me.txtPeriodo.Name = "txtPeriodo"
        Me.txtPeriodo.ReadOnly = True
        Me.txtPeriodo.Size = New System.Drawing.Size(40, 20)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 65)
        Me.Label3.Text = "Operadores (01) e importe (02):"
        '
        'txtCasilla01
        '
        Me.txtCasilla01.Location = New System.Drawing.Point(230, 62)
        Me.txtCasilla01.Name = "txtCasilla01"
        Me.txtCasilla01.Size = New System.Drawing.Size(60, 20)
        Me.txtCasilla01.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla02
        '
        Me.txtCasilla02.Location = New System.Drawing.Point(300, 62)
        Me.txtCasilla02.Name = "txtCasilla02"
        Me.txtCasilla02.Size = New System.Drawing.Size(120, 20)
        Me.txtCasilla02.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 91)
        Me.Label4.Text = "Rectificaciones (03) e importe (04):"
        '
        'txtCasilla03
        '
        Me.txtCasilla03.Location = New System.Drawing.Point(230, 88)
        Me.txtCasilla03.Name = "txtCasilla03"
        Me.txtCasilla03.Size = New System.Drawing.Size(60, 20)
        Me.txtCasilla03.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCasilla04
        '
        Me.txtCasilla04.Location = New System.Drawing.Point(300, 88)
        Me.txtCasilla04.Name = "txtCasilla04"
        Me.txtCasilla04.Size = New System.Drawing.Size(120, 20)
        Me.txtCasilla04.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lvListado
        '
        Me.lvListado.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvListado.FullRowSelect = True
        Me.lvListado.GridLines = True
        Me.lvListado.Location = New System.Drawing.Point(12, 118)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(760, 330)
        Me.lvListado.View = System.Windows.Forms.View.Details
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader2.Text = "País"
        Me.ColumnHeader3.Text = "NIF operador"
        Me.ColumnHeader3.Width = 130
        Me.ColumnHeader4.Text = "Nombre o razón social"
        Me.ColumnHeader4.Width = 330
        Me.ColumnHeader5.Text = "Clave"
        Me.ColumnHeader6.Text = "Base imponible"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader6.Width = 120
        '
        'frmMod349
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 460)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.txtCasilla04)
        Me.Controls.Add(Me.txtCasilla03)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtCasilla02)
        Me.Controls.Add(Me.txtCasilla01)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPeriodo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frmMod349"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modelo 349"
        CType(Me.udEjercicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnPresentacionTemenatica As ToolStripButton
    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents txtPeriodo As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtCasilla01 As TextBox
    Friend WithEvents txtCasilla02 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtCasilla03 As TextBox
    Friend WithEvents txtCasilla04 As TextBox
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
End Class
