<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmHistorialProducto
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.btnPdf = New System.Windows.Forms.ToolStripButton()
        Me.btnRegularizar = New System.Windows.Forms.ToolStripButton()
        Me.lvListado = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbIdProducto = New System.Windows.Forms.Label()
        Me.lbConcepto = New System.Windows.Forms.Label()
        Me.lbReferencia = New System.Windows.Forms.Label()
        Me.lbTotalStock = New System.Windows.Forms.Label()
        Me.lbTotalSalidas = New System.Windows.Forms.Label()
        Me.lbTotalEntradas = New System.Windows.Forms.Label()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout
        Me.SuspendLayout
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnImprimir, Me.btnPdf, Me.btnRegularizar})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(915, 25)
        Me.ToolStrip1.TabIndex = 67
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnImprimir
        '
        Me.btnImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimir.Image = My.Resources.Resources.document_print_4
        Me.btnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(23, 22)
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.Visible = false
        '
        'btnPdf
        '
        Me.btnPdf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPdf.Image = My.Resources.Resources.application_pdf_2
        Me.btnPdf.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPdf.Name = "btnPdf"
        Me.btnPdf.Size = New System.Drawing.Size(23, 22)
        Me.btnPdf.Text = "Exportar a Pdf"
        Me.btnPdf.Visible = false
        '
        'btnRegularizar
        '
        Me.btnRegularizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnRegularizar.Image = My.Resources.Resources.document_quick_restart
        Me.btnRegularizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRegularizar.Name = "btnRegularizar"
        Me.btnRegularizar.Size = New System.Drawing.Size(23, 22)
        Me.btnRegularizar.Text = "Regularizar"
        '
        'lvListado
        '
        Me.lvListado.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader7, Me.ColumnHeader11, Me.ColumnHeader10})
        Me.lvListado.FullRowSelect = true
        Me.lvListado.GridLines = true
        Me.lvListado.HideSelection = false
        Me.lvListado.Location = New System.Drawing.Point(7, 59)
        Me.lvListado.Name = "lvListado"
        Me.lvListado.Size = New System.Drawing.Size(903, 387)
        Me.lvListado.TabIndex = 66
        Me.lvListado.UseCompatibleStateImageBehavior = false
        Me.lvListado.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "fuente"
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Fecha"
        Me.ColumnHeader3.Width = 70
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Descripcion"
        Me.ColumnHeader4.Width = 400
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Lote"
        Me.ColumnHeader8.Width = 100
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Caducidad"
        Me.ColumnHeader9.Width = 70
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Entradas"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Salidas"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader11.Width = 80
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Stock"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader10.Width = 80
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Location = New System.Drawing.Point(7, 51)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(903, 2)
        Me.Panel1.TabIndex = 65
        '
        'lbIdProducto
        '
        Me.lbIdProducto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdProducto.Location = New System.Drawing.Point(7, 431)
        Me.lbIdProducto.Name = "lbIdProducto"
        Me.lbIdProducto.Size = New System.Drawing.Size(27, 16)
        Me.lbIdProducto.TabIndex = 64
        Me.lbIdProducto.Visible = false
        '
        'lbConcepto
        '
        Me.lbConcepto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbConcepto.ForeColor = System.Drawing.Color.Blue
        Me.lbConcepto.Location = New System.Drawing.Point(73, 32)
        Me.lbConcepto.Name = "lbConcepto"
        Me.lbConcepto.Size = New System.Drawing.Size(837, 18)
        Me.lbConcepto.TabIndex = 62
        '
        'lbReferencia
        '
        Me.lbReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbReferencia.ForeColor = System.Drawing.Color.Blue
        Me.lbReferencia.Location = New System.Drawing.Point(7, 32)
        Me.lbReferencia.Name = "lbReferencia"
        Me.lbReferencia.Size = New System.Drawing.Size(60, 18)
        Me.lbReferencia.TabIndex = 63
        '
        'lbTotalStock
        '
        Me.lbTotalStock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbTotalStock.Location = New System.Drawing.Point(804, 449)
        Me.lbTotalStock.Name = "lbTotalStock"
        Me.lbTotalStock.Size = New System.Drawing.Size(81, 18)
        Me.lbTotalStock.TabIndex = 68
        Me.lbTotalStock.Text = "0,00"
        Me.lbTotalStock.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbTotalSalidas
        '
        Me.lbTotalSalidas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbTotalSalidas.Location = New System.Drawing.Point(723, 449)
        Me.lbTotalSalidas.Name = "lbTotalSalidas"
        Me.lbTotalSalidas.Size = New System.Drawing.Size(81, 18)
        Me.lbTotalSalidas.TabIndex = 68
        Me.lbTotalSalidas.Text = "0,00"
        Me.lbTotalSalidas.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbTotalEntradas
        '
        Me.lbTotalEntradas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbTotalEntradas.Location = New System.Drawing.Point(642, 449)
        Me.lbTotalEntradas.Name = "lbTotalEntradas"
        Me.lbTotalEntradas.Size = New System.Drawing.Size(81, 18)
        Me.lbTotalEntradas.TabIndex = 68
        Me.lbTotalEntradas.Text = "0,00"
        Me.lbTotalEntradas.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(12, 451)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(163, 16)
        Me.lbDestino.TabIndex = 64
        Me.lbDestino.Visible = false
        '
        'frmHistorialProducto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(915, 474)
        Me.Controls.Add(Me.lbTotalEntradas)
        Me.Controls.Add(Me.lbTotalSalidas)
        Me.Controls.Add(Me.lbTotalStock)
        Me.Controls.Add(Me.lbDestino)
        Me.Controls.Add(Me.lbIdProducto)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lbConcepto)
        Me.Controls.Add(Me.lbReferencia)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmHistorialProducto"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Historial producto"
        Me.ToolStrip1.ResumeLayout(false)
        Me.ToolStrip1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPdf As System.Windows.Forms.ToolStripButton
    Friend WithEvents lvListado As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbIdProducto As System.Windows.Forms.Label
    Friend WithEvents lbConcepto As System.Windows.Forms.Label
    Friend WithEvents lbReferencia As System.Windows.Forms.Label
    Friend WithEvents btnRegularizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lbTotalStock As System.Windows.Forms.Label
    Friend WithEvents lbTotalSalidas As System.Windows.Forms.Label
    Friend WithEvents lbTotalEntradas As System.Windows.Forms.Label
    Friend WithEvents lbDestino As System.Windows.Forms.Label
End Class
