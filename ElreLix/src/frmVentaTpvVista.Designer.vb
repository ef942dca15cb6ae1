<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVentaTpvVista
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
        Me.lbId = New System.Windows.Forms.Label()
        Me.lbNombreComercial = New System.Windows.Forms.Label()
        Me.lbNombreEmpresa = New System.Windows.Forms.Label()
        Me.lbDireccionEmpresa = New System.Windows.Forms.Label()
        Me.lbPoblacionEmpresa = New System.Windows.Forms.Label()
        Me.lbConceptoEmpresa = New System.Windows.Forms.Label()
        Me.lbCifEmpresa = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbNumeroFactura = New System.Windows.Forms.Label()
        Me.pnDetalle = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbTotal = New System.Windows.Forms.Label()
        Me.lbEntregado = New System.Windows.Forms.Label()
        Me.lbDevuelto = New System.Windows.Forms.Label()
        Me.lbLeAtencio = New System.Windows.Forms.Label()
        Me.lbLeyenda = New System.Windows.Forms.Label()
        Me.lbFechaFactura = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDevolucion = New System.Windows.Forms.Button()
        Me.btnFactura = New System.Windows.Forms.Button()
        Me.btnTicketRegalo = New System.Windows.Forms.Button()
        Me.btnRecuperar = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(416, 383)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(51, 23)
        Me.lbId.TabIndex = 17
        Me.lbId.Visible = False
        '
        'lbNombreComercial
        '
        Me.lbNombreComercial.Font = New System.Drawing.Font("Comic Sans MS", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNombreComercial.Location = New System.Drawing.Point(52, 97)
        Me.lbNombreComercial.Name = "lbNombreComercial"
        Me.lbNombreComercial.Size = New System.Drawing.Size(229, 21)
        Me.lbNombreComercial.TabIndex = 18
        Me.lbNombreComercial.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbNombreEmpresa
        '
        Me.lbNombreEmpresa.Location = New System.Drawing.Point(52, 118)
        Me.lbNombreEmpresa.Name = "lbNombreEmpresa"
        Me.lbNombreEmpresa.Size = New System.Drawing.Size(229, 15)
        Me.lbNombreEmpresa.TabIndex = 18
        Me.lbNombreEmpresa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbDireccionEmpresa
        '
        Me.lbDireccionEmpresa.Location = New System.Drawing.Point(52, 133)
        Me.lbDireccionEmpresa.Name = "lbDireccionEmpresa"
        Me.lbDireccionEmpresa.Size = New System.Drawing.Size(229, 15)
        Me.lbDireccionEmpresa.TabIndex = 18
        Me.lbDireccionEmpresa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbPoblacionEmpresa
        '
        Me.lbPoblacionEmpresa.Location = New System.Drawing.Point(52, 148)
        Me.lbPoblacionEmpresa.Name = "lbPoblacionEmpresa"
        Me.lbPoblacionEmpresa.Size = New System.Drawing.Size(229, 15)
        Me.lbPoblacionEmpresa.TabIndex = 18
        Me.lbPoblacionEmpresa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbConceptoEmpresa
        '
        Me.lbConceptoEmpresa.Location = New System.Drawing.Point(52, 163)
        Me.lbConceptoEmpresa.Name = "lbConceptoEmpresa"
        Me.lbConceptoEmpresa.Size = New System.Drawing.Size(229, 15)
        Me.lbConceptoEmpresa.TabIndex = 18
        Me.lbConceptoEmpresa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbCifEmpresa
        '
        Me.lbCifEmpresa.Location = New System.Drawing.Point(52, 178)
        Me.lbCifEmpresa.Name = "lbCifEmpresa"
        Me.lbCifEmpresa.Size = New System.Drawing.Size(229, 15)
        Me.lbCifEmpresa.TabIndex = 18
        Me.lbCifEmpresa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Location = New System.Drawing.Point(52, 193)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(228, 2)
        Me.Panel1.TabIndex = 19
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Location = New System.Drawing.Point(53, 232)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(228, 2)
        Me.Panel2.TabIndex = 19
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Location = New System.Drawing.Point(53, 466)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(228, 2)
        Me.Panel3.TabIndex = 19
        '
        'lbNumeroFactura
        '
        Me.lbNumeroFactura.Location = New System.Drawing.Point(52, 200)
        Me.lbNumeroFactura.Name = "lbNumeroFactura"
        Me.lbNumeroFactura.Size = New System.Drawing.Size(229, 15)
        Me.lbNumeroFactura.TabIndex = 18
        Me.lbNumeroFactura.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnDetalle
        '
        Me.pnDetalle.AutoScroll = True
        Me.pnDetalle.Location = New System.Drawing.Point(53, 235)
        Me.pnDetalle.Name = "pnDetalle"
        Me.pnDetalle.Size = New System.Drawing.Size(248, 229)
        Me.pnDetalle.TabIndex = 20
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(53, 471)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(155, 15)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Total............................."
        '
        'lbTotal
        '
        Me.lbTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotal.Location = New System.Drawing.Point(214, 471)
        Me.lbTotal.Name = "lbTotal"
        Me.lbTotal.Size = New System.Drawing.Size(66, 15)
        Me.lbTotal.TabIndex = 18
        Me.lbTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbEntregado
        '
        Me.lbEntregado.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbEntregado.Location = New System.Drawing.Point(53, 493)
        Me.lbEntregado.Name = "lbEntregado"
        Me.lbEntregado.Size = New System.Drawing.Size(113, 15)
        Me.lbEntregado.TabIndex = 18
        '
        'lbDevuelto
        '
        Me.lbDevuelto.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDevuelto.Location = New System.Drawing.Point(168, 493)
        Me.lbDevuelto.Name = "lbDevuelto"
        Me.lbDevuelto.Size = New System.Drawing.Size(113, 15)
        Me.lbDevuelto.TabIndex = 18
        Me.lbDevuelto.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbLeAtencio
        '
        Me.lbLeAtencio.Location = New System.Drawing.Point(53, 513)
        Me.lbLeAtencio.Name = "lbLeAtencio"
        Me.lbLeAtencio.Size = New System.Drawing.Size(229, 15)
        Me.lbLeAtencio.TabIndex = 18
        Me.lbLeAtencio.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lbLeyenda
        '
        Me.lbLeyenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLeyenda.Location = New System.Drawing.Point(53, 554)
        Me.lbLeyenda.Name = "lbLeyenda"
        Me.lbLeyenda.Size = New System.Drawing.Size(229, 85)
        Me.lbLeyenda.TabIndex = 18
        '
        'lbFechaFactura
        '
        Me.lbFechaFactura.Location = New System.Drawing.Point(52, 215)
        Me.lbFechaFactura.Name = "lbFechaFactura"
        Me.lbFechaFactura.Size = New System.Drawing.Size(229, 15)
        Me.lbFechaFactura.TabIndex = 18
        Me.lbFechaFactura.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(53, 532)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(229, 15)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Gracias por su visita"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pbLogo)
        Me.GroupBox1.Controls.Add(Me.pnDetalle)
        Me.GroupBox1.Controls.Add(Me.lbNombreComercial)
        Me.GroupBox1.Controls.Add(Me.Panel3)
        Me.GroupBox1.Controls.Add(Me.lbNombreEmpresa)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.lbDireccionEmpresa)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.lbPoblacionEmpresa)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lbConceptoEmpresa)
        Me.GroupBox1.Controls.Add(Me.lbTotal)
        Me.GroupBox1.Controls.Add(Me.lbCifEmpresa)
        Me.GroupBox1.Controls.Add(Me.lbDevuelto)
        Me.GroupBox1.Controls.Add(Me.lbNumeroFactura)
        Me.GroupBox1.Controls.Add(Me.lbEntregado)
        Me.GroupBox1.Controls.Add(Me.lbFechaFactura)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lbLeyenda)
        Me.GroupBox1.Controls.Add(Me.lbLeAtencio)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(358, 649)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        '
        'btnDevolucion
        '
        Me.btnDevolucion.Image = My.Resources.Resources.devolucion_24
        Me.btnDevolucion.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDevolucion.Location = New System.Drawing.Point(371, 184)
        Me.btnDevolucion.Name = "btnDevolucion"
        Me.btnDevolucion.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.btnDevolucion.Size = New System.Drawing.Size(135, 53)
        Me.btnDevolucion.TabIndex = 22
        Me.btnDevolucion.Text = "Devolución"
        Me.btnDevolucion.UseVisualStyleBackColor = True
        '
        'btnFactura
        '
        Me.btnFactura.Image = My.Resources.Resources.factura_24
        Me.btnFactura.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFactura.Location = New System.Drawing.Point(371, 243)
        Me.btnFactura.Name = "btnFactura"
        Me.btnFactura.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.btnFactura.Size = New System.Drawing.Size(135, 53)
        Me.btnFactura.TabIndex = 22
        Me.btnFactura.Text = "Factura"
        Me.btnFactura.UseVisualStyleBackColor = True
        Me.btnFactura.Visible = False
        '
        'btnTicketRegalo
        '
        Me.btnTicketRegalo.Image = My.Resources.Resources.regalo_24
        Me.btnTicketRegalo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTicketRegalo.Location = New System.Drawing.Point(371, 125)
        Me.btnTicketRegalo.Name = "btnTicketRegalo"
        Me.btnTicketRegalo.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.btnTicketRegalo.Size = New System.Drawing.Size(135, 53)
        Me.btnTicketRegalo.TabIndex = 22
        Me.btnTicketRegalo.Text = "Ticket regalo"
        Me.btnTicketRegalo.UseVisualStyleBackColor = True
        '
        'btnRecuperar
        '
        Me.btnRecuperar.Image = My.Resources.Resources.document_quick_restart
        Me.btnRecuperar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRecuperar.Location = New System.Drawing.Point(371, 66)
        Me.btnRecuperar.Name = "btnRecuperar"
        Me.btnRecuperar.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.btnRecuperar.Size = New System.Drawing.Size(135, 53)
        Me.btnRecuperar.TabIndex = 22
        Me.btnRecuperar.Text = "Recuperar"
        Me.btnRecuperar.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.document_print_4
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(371, 7)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.btnImprimir.Size = New System.Drawing.Size(135, 53)
        Me.btnImprimir.TabIndex = 22
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'pbLogo
        '
        Me.pbLogo.Location = New System.Drawing.Point(52, 13)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(229, 81)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbLogo.TabIndex = 17
        Me.pbLogo.TabStop = False
        '
        'frmVentaVista
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(518, 652)
        Me.Controls.Add(Me.lbId)
        Me.Controls.Add(Me.btnDevolucion)
        Me.Controls.Add(Me.btnFactura)
        Me.Controls.Add(Me.btnTicketRegalo)
        Me.Controls.Add(Me.btnRecuperar)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmVentaVista"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbId As Label
    Friend WithEvents pbLogo As PictureBox
    Friend WithEvents lbNombreComercial As Label
    Friend WithEvents lbNombreEmpresa As Label
    Friend WithEvents lbDireccionEmpresa As Label
    Friend WithEvents lbPoblacionEmpresa As Label
    Friend WithEvents lbConceptoEmpresa As Label
    Friend WithEvents lbCifEmpresa As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents lbNumeroFactura As Label
    Friend WithEvents pnDetalle As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents lbTotal As Label
    Friend WithEvents lbEntregado As Label
    Friend WithEvents lbDevuelto As Label
    Friend WithEvents lbLeAtencio As Label
    Friend WithEvents lbLeyenda As Label
    Friend WithEvents lbFechaFactura As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnImprimir As Button
    Friend WithEvents btnRecuperar As Button
    Friend WithEvents btnTicketRegalo As Button
    Friend WithEvents btnDevolucion As Button
    Friend WithEvents btnFactura As Button
End Class
