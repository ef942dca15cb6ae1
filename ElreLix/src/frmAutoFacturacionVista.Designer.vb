<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoFacturacionVista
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
        btnAnterior = New Button()
        btnPosterior = New Button()
        Label2 = New Label()
        Label15 = New Label()
        lbActividad = New Label()
        Label1 = New Label()
        lbFecha = New Label()
        lbCliente = New Label()
        lvListado = New ListView()
        ColumnHeader1 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader3 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader4 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader5 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader6 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader7 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader8 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader9 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader10 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader2 = CType(New ColumnHeader(), ColumnHeader)
        Label4 = New Label()
        Label12 = New Label()
        txtTotal = New TextBox()
        lvTotales = New ListView()
        ColumnHeader21 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader22 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader23 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader24 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader25 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader26 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader27 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader28 = CType(New ColumnHeader(), ColumnHeader)
        ColumnHeader29 = CType(New ColumnHeader(), ColumnHeader)
        chFacturar = New CheckBox()
        SuspendLayout()
        ' 
        ' btnAnterior
        ' 
        btnAnterior.Image = My.Resources.Resources._1leftarrow
        btnAnterior.Location = New Point(6, 6)
        btnAnterior.Name = "btnAnterior"
        btnAnterior.Size = New Size(23, 21)
        btnAnterior.TabIndex = 80
        btnAnterior.UseVisualStyleBackColor = True
        ' 
        ' btnPosterior
        ' 
        btnPosterior.Image = My.Resources.Resources.arrow_right
        btnPosterior.Location = New Point(702, 6)
        btnPosterior.Name = "btnPosterior"
        btnPosterior.Size = New Size(23, 21)
        btnPosterior.TabIndex = 81
        btnPosterior.UseVisualStyleBackColor = True
        ' 
        ' Label2
        ' 
        Label2.BackColor = Color.Green
        Label2.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.ForeColor = Color.White
        Label2.Location = New Point(25, 8)
        Label2.Name = "Label2"
        Label2.Size = New Size(681, 15)
        Label2.TabIndex = 79
        Label2.Text = "Vista preliminar Factura"
        Label2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(9, 32)
        Label15.Name = "Label15"
        Label15.Size = New Size(48, 12)
        Label15.TabIndex = 94
        Label15.Text = "Actividad:"
        ' 
        ' lbActividad
        ' 
        lbActividad.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        lbActividad.Location = New Point(63, 32)
        lbActividad.Name = "lbActividad"
        lbActividad.Size = New Size(662, 15)
        lbActividad.TabIndex = 95
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(604, 55)
        Label1.Name = "Label1"
        Label1.Size = New Size(34, 12)
        Label1.TabIndex = 94
        Label1.Text = "Fecha:"
        ' 
        ' lbFecha
        ' 
        lbFecha.AutoSize = True
        lbFecha.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbFecha.ForeColor = Color.Blue
        lbFecha.Location = New Point(650, 55)
        lbFecha.Name = "lbFecha"
        lbFecha.Size = New Size(75, 13)
        lbFecha.TabIndex = 94
        lbFecha.Text = "30/04/2026"
        ' 
        ' lbCliente
        ' 
        lbCliente.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbCliente.ForeColor = Color.Blue
        lbCliente.Location = New Point(65, 54)
        lbCliente.Name = "lbCliente"
        lbCliente.Size = New Size(344, 14)
        lbCliente.TabIndex = 98
        lbCliente.Text = "MARTA LOPEZ GIL"
        ' 
        ' lvListado
        ' 
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader3, ColumnHeader4, ColumnHeader5, ColumnHeader6, ColumnHeader7, ColumnHeader8, ColumnHeader9, ColumnHeader10, ColumnHeader2})
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(11, 83)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(714, 212)
        lvListado.TabIndex = 97
        lvListado.UseCompatibleStateImageBehavior = False
        lvListado.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = "id"
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Concepto"
        ColumnHeader3.Width = 350
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Cant."
        ColumnHeader4.TextAlign = HorizontalAlignment.Right
        ColumnHeader4.Width = 40
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = "Precio"
        ColumnHeader5.TextAlign = HorizontalAlignment.Right
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "Subtotal"
        ColumnHeader6.TextAlign = HorizontalAlignment.Right
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "Dto"
        ColumnHeader7.TextAlign = HorizontalAlignment.Right
        ColumnHeader7.Width = 35
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "Total"
        ColumnHeader8.TextAlign = HorizontalAlignment.Right
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "IVA"
        ColumnHeader9.TextAlign = HorizontalAlignment.Right
        ColumnHeader9.Width = 40
        ' 
        ' ColumnHeader10
        ' 
        ColumnHeader10.Text = "Ret."
        ColumnHeader10.TextAlign = HorizontalAlignment.Right
        ColumnHeader10.Width = 40
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Origen"
        ColumnHeader2.Width = 0
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(9, 54)
        Label4.Name = "Label4"
        Label4.Size = New Size(37, 12)
        Label4.TabIndex = 94
        Label4.Text = "Cliente:"
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label12.ForeColor = Color.Blue
        Label12.Location = New Point(216, 381)
        Label12.Name = "Label12"
        Label12.Size = New Size(376, 13)
        Label12.TabIndex = 101
        Label12.Text = "Total factura.........................................................................."
        ' 
        ' txtTotal
        ' 
        txtTotal.BorderStyle = BorderStyle.None
        txtTotal.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        txtTotal.Location = New Point(608, 382)
        txtTotal.Name = "txtTotal"
        txtTotal.Size = New Size(114, 13)
        txtTotal.TabIndex = 100
        txtTotal.TextAlign = HorizontalAlignment.Right
        ' 
        ' lvTotales
        ' 
        lvTotales.BorderStyle = BorderStyle.None
        lvTotales.Columns.AddRange(New ColumnHeader() {ColumnHeader21, ColumnHeader22, ColumnHeader23, ColumnHeader24, ColumnHeader25, ColumnHeader26, ColumnHeader27, ColumnHeader28, ColumnHeader29})
        lvTotales.FullRowSelect = True
        lvTotales.GridLines = True
        lvTotales.HeaderStyle = ColumnHeaderStyle.Nonclickable
        lvTotales.HideSelection = False
        lvTotales.Location = New Point(215, 301)
        lvTotales.Name = "lvTotales"
        lvTotales.Size = New Size(510, 76)
        lvTotales.TabIndex = 99
        lvTotales.UseCompatibleStateImageBehavior = False
        lvTotales.View = View.Details
        ' 
        ' ColumnHeader21
        ' 
        ColumnHeader21.Text = "id"
        ColumnHeader21.Width = 0
        ' 
        ' ColumnHeader22
        ' 
        ColumnHeader22.Text = "B. Imponible"
        ColumnHeader22.TextAlign = HorizontalAlignment.Right
        ColumnHeader22.Width = 85
        ' 
        ' ColumnHeader23
        ' 
        ColumnHeader23.Text = "%"
        ColumnHeader23.TextAlign = HorizontalAlignment.Right
        ColumnHeader23.Width = 45
        ' 
        ' ColumnHeader24
        ' 
        ColumnHeader24.Text = "IVA"
        ColumnHeader24.TextAlign = HorizontalAlignment.Right
        ColumnHeader24.Width = 70
        ' 
        ' ColumnHeader25
        ' 
        ColumnHeader25.Text = "%"
        ColumnHeader25.TextAlign = HorizontalAlignment.Right
        ColumnHeader25.Width = 45
        ' 
        ' ColumnHeader26
        ' 
        ColumnHeader26.Text = "R.E."
        ColumnHeader26.TextAlign = HorizontalAlignment.Right
        ColumnHeader26.Width = 70
        ' 
        ' ColumnHeader27
        ' 
        ColumnHeader27.Text = "%"
        ColumnHeader27.TextAlign = HorizontalAlignment.Right
        ColumnHeader27.Width = 45
        ' 
        ' ColumnHeader28
        ' 
        ColumnHeader28.Text = "Ret."
        ColumnHeader28.TextAlign = HorizontalAlignment.Right
        ColumnHeader28.Width = 70
        ' 
        ' ColumnHeader29
        ' 
        ColumnHeader29.Text = "Total"
        ColumnHeader29.TextAlign = HorizontalAlignment.Right
        ColumnHeader29.Width = 80
        ' 
        ' chFacturar
        ' 
        chFacturar.AutoSize = True
        chFacturar.Checked = True
        chFacturar.CheckState = CheckState.Checked
        chFacturar.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        chFacturar.ForeColor = Color.Green
        chFacturar.Location = New Point(12, 378)
        chFacturar.Name = "chFacturar"
        chFacturar.Size = New Size(73, 17)
        chFacturar.TabIndex = 102
        chFacturar.Text = "Facturar"
        chFacturar.UseVisualStyleBackColor = True
        ' 
        ' frmAutoFacturacionVista
        ' 
        AutoScaleDimensions = New SizeF(6F, 12F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(732, 399)
        Controls.Add(chFacturar)
        Controls.Add(btnAnterior)
        Controls.Add(btnPosterior)
        Controls.Add(Label12)
        Controls.Add(txtTotal)
        Controls.Add(lvTotales)
        Controls.Add(lbCliente)
        Controls.Add(lvListado)
        Controls.Add(lbActividad)
        Controls.Add(lbFecha)
        Controls.Add(Label4)
        Controls.Add(Label1)
        Controls.Add(Label15)
        Controls.Add(Label2)
        Font = New Font("Microsoft Sans Serif", 6.75F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmAutoFacturacionVista"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Vista preliminar"
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents btnAnterior As Button
    Friend WithEvents btnPosterior As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lbActividad As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lbFecha As Label
    Friend WithEvents lbCliente As Label
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents Label4 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents lvTotales As ListView
    Friend WithEvents ColumnHeader21 As ColumnHeader
    Friend WithEvents ColumnHeader22 As ColumnHeader
    Friend WithEvents ColumnHeader23 As ColumnHeader
    Friend WithEvents ColumnHeader24 As ColumnHeader
    Friend WithEvents ColumnHeader25 As ColumnHeader
    Friend WithEvents ColumnHeader26 As ColumnHeader
    Friend WithEvents ColumnHeader27 As ColumnHeader
    Friend WithEvents ColumnHeader28 As ColumnHeader
    Friend WithEvents ColumnHeader29 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents chFacturar As CheckBox
End Class
