<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVentasTpvRegalo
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
        Me.lvNota = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvRegalo = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbIdAlbaran = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btnTodoRegalo = New System.Windows.Forms.Button()
        Me.btnTodoTiket = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvNota
        '
        Me.lvNota.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lvNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvNota.FullRowSelect = True
        Me.lvNota.GridLines = True
        Me.lvNota.HideSelection = False
        Me.lvNota.Location = New System.Drawing.Point(5, 35)
        Me.lvNota.Name = "lvNota"
        Me.lvNota.Size = New System.Drawing.Size(346, 255)
        Me.lvNota.TabIndex = 53
        Me.lvNota.UseCompatibleStateImageBehavior = False
        Me.lvNota.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "idProducto"
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Cant."
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader4.Width = 55
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Concepto"
        Me.ColumnHeader5.Width = 260
        '
        'lvRegalo
        '
        Me.lvRegalo.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader6})
        Me.lvRegalo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvRegalo.FullRowSelect = True
        Me.lvRegalo.GridLines = True
        Me.lvRegalo.HideSelection = False
        Me.lvRegalo.Location = New System.Drawing.Point(357, 35)
        Me.lvRegalo.Name = "lvRegalo"
        Me.lvRegalo.Size = New System.Drawing.Size(346, 254)
        Me.lvRegalo.TabIndex = 53
        Me.lvRegalo.UseCompatibleStateImageBehavior = False
        Me.lvRegalo.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "idProducto"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Cant."
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader2.Width = 55
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Concepto"
        Me.ColumnHeader6.Width = 260
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(346, 23)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Ticket"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(357, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(346, 23)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Regalo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbIdAlbaran
        '
        Me.lbIdAlbaran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdAlbaran.Location = New System.Drawing.Point(11, 306)
        Me.lbIdAlbaran.Name = "lbIdAlbaran"
        Me.lbIdAlbaran.Size = New System.Drawing.Size(58, 23)
        Me.lbIdAlbaran.TabIndex = 56
        Me.lbIdAlbaran.Visible = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.document_print_4
        Me.btnImprimir.Location = New System.Drawing.Point(657, 295)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(46, 36)
        Me.btnImprimir.TabIndex = 55
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btnTodoRegalo
        '
        Me.btnTodoRegalo.Image = My.Resources.Resources._1leftarrow
        Me.btnTodoRegalo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTodoRegalo.Location = New System.Drawing.Point(357, 7)
        Me.btnTodoRegalo.Name = "btnTodoRegalo"
        Me.btnTodoRegalo.Size = New System.Drawing.Size(58, 25)
        Me.btnTodoRegalo.TabIndex = 66
        Me.btnTodoRegalo.Text = "Todo"
        Me.btnTodoRegalo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTodoRegalo.UseVisualStyleBackColor = True
        '
        'btnTodoTiket
        '
        Me.btnTodoTiket.Image = My.Resources.Resources.arrow_right
        Me.btnTodoTiket.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTodoTiket.Location = New System.Drawing.Point(293, 7)
        Me.btnTodoTiket.Name = "btnTodoTiket"
        Me.btnTodoTiket.Size = New System.Drawing.Size(58, 25)
        Me.btnTodoTiket.TabIndex = 67
        Me.btnTodoTiket.Text = "Todo"
        Me.btnTodoTiket.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTodoTiket.UseVisualStyleBackColor = True
        '
        'frmVentasTpvRegalo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(711, 336)
        Me.Controls.Add(Me.btnTodoRegalo)
        Me.Controls.Add(Me.btnTodoTiket)
        Me.Controls.Add(Me.lbIdAlbaran)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lvRegalo)
        Me.Controls.Add(Me.lvNota)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmVentasTpvRegalo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ventas Ticke Regalo"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvNota As ListView
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents lvRegalo As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnImprimir As Button
    Friend WithEvents lbIdAlbaran As Label
    Friend WithEvents btnTodoRegalo As Button
    Friend WithEvents btnTodoTiket As Button
End Class
