<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarPartidasFacturaExt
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
        components = New ComponentModel.Container()
        lbTiempoBusquedaProducto = New Label()
        btnAceptar = New Button()
        GroupBox1 = New GroupBox()
        lbTipoRetencion = New Label()
        lbtipoIva = New Label()
        Label11 = New Label()
        Label10 = New Label()
        Label9 = New Label()
        Label8 = New Label()
        Label7 = New Label()
        Label6 = New Label()
        Label5 = New Label()
        txtRet = New ComboBox()
        txtIva = New ComboBox()
        txtTotal = New TextBox()
        txtDto = New TextBox()
        txtSubTotal = New TextBox()
        txtPrecio = New TextBox()
        txtCantidad = New TextBox()
        Panel1 = New Panel()
        btnBuscarPartida = New Button()
        txtReferencia = New TextBox()
        txtDetalle = New TextBox()
        txtConcepto = New TextBox()
        lbFecha = New Label()
        lbFila = New Label()
        Label2 = New Label()
        Label1 = New Label()
        tmBusqueda = New Timer(components)
        GroupBox1.SuspendLayout()
        SuspendLayout()
        ' 
        ' lbTiempoBusquedaProducto
        ' 
        lbTiempoBusquedaProducto.BorderStyle = BorderStyle.FixedSingle
        lbTiempoBusquedaProducto.Location = New Point(122, 7)
        lbTiempoBusquedaProducto.Name = "lbTiempoBusquedaProducto"
        lbTiempoBusquedaProducto.Size = New Size(12, 17)
        lbTiempoBusquedaProducto.TabIndex = 121
        lbTiempoBusquedaProducto.Text = "0"
        lbTiempoBusquedaProducto.Visible = False
        ' 
        ' btnAceptar
        ' 
        btnAceptar.BackColor = SystemColors.Control
        btnAceptar.Image = My.Resources.Resources.dialog_accept
        btnAceptar.Location = New Point(665, 188)
        btnAceptar.Name = "btnAceptar"
        btnAceptar.Size = New Size(27, 25)
        btnAceptar.TabIndex = 118
        btnAceptar.UseVisualStyleBackColor = False
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lbTipoRetencion)
        GroupBox1.Controls.Add(lbtipoIva)
        GroupBox1.Controls.Add(Label11)
        GroupBox1.Controls.Add(Label10)
        GroupBox1.Controls.Add(Label9)
        GroupBox1.Controls.Add(Label8)
        GroupBox1.Controls.Add(Label7)
        GroupBox1.Controls.Add(Label6)
        GroupBox1.Controls.Add(Label5)
        GroupBox1.Controls.Add(txtRet)
        GroupBox1.Controls.Add(txtIva)
        GroupBox1.Controls.Add(txtTotal)
        GroupBox1.Controls.Add(txtDto)
        GroupBox1.Controls.Add(txtSubTotal)
        GroupBox1.Controls.Add(txtPrecio)
        GroupBox1.Controls.Add(txtCantidad)
        GroupBox1.Location = New Point(130, 153)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(558, 57)
        GroupBox1.TabIndex = 117
        GroupBox1.TabStop = False
        ' 
        ' lbTipoRetencion
        ' 
        lbTipoRetencion.BorderStyle = BorderStyle.FixedSingle
        lbTipoRetencion.Location = New Point(455, -1)
        lbTipoRetencion.Name = "lbTipoRetencion"
        lbTipoRetencion.Size = New Size(60, 13)
        lbTipoRetencion.TabIndex = 36
        lbTipoRetencion.Visible = False
        ' 
        ' lbtipoIva
        ' 
        lbtipoIva.BorderStyle = BorderStyle.FixedSingle
        lbtipoIva.Location = New Point(366, -1)
        lbtipoIva.Name = "lbtipoIva"
        lbtipoIva.Size = New Size(69, 13)
        lbtipoIva.TabIndex = 35
        lbtipoIva.Visible = False
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Location = New Point(465, 11)
        Label11.Name = "Label11"
        Label11.Size = New Size(30, 13)
        Label11.TabIndex = 27
        Label11.Text = "Ret.:"
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Location = New Point(409, 11)
        Label10.Name = "Label10"
        Label10.Size = New Size(27, 13)
        Label10.TabIndex = 26
        Label10.Text = "IVA:"
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Location = New Point(309, 12)
        Label9.Name = "Label9"
        Label9.Size = New Size(34, 13)
        Label9.TabIndex = 28
        Label9.Text = "Total:"
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Location = New Point(251, 12)
        Label8.Name = "Label8"
        Label8.Size = New Size(27, 13)
        Label8.TabIndex = 24
        Label8.Text = "Dto:"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Location = New Point(157, 12)
        Label7.Name = "Label7"
        Label7.Size = New Size(49, 13)
        Label7.TabIndex = 25
        Label7.Text = "Subtotal:"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New Point(68, 12)
        Label6.Name = "Label6"
        Label6.Size = New Size(40, 13)
        Label6.TabIndex = 23
        Label6.Text = "Precio:"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Location = New Point(6, 12)
        Label5.Name = "Label5"
        Label5.Size = New Size(32, 13)
        Label5.TabIndex = 22
        Label5.Text = "Cant."
        ' 
        ' txtRet
        ' 
        txtRet.DropDownStyle = ComboBoxStyle.DropDownList
        txtRet.FormattingEnabled = True
        txtRet.Location = New Point(471, 27)
        txtRet.Name = "txtRet"
        txtRet.Size = New Size(54, 21)
        txtRet.TabIndex = 6
        ' 
        ' txtIva
        ' 
        txtIva.DropDownStyle = ComboBoxStyle.DropDownList
        txtIva.FormattingEnabled = True
        txtIva.Location = New Point(414, 27)
        txtIva.Name = "txtIva"
        txtIva.Size = New Size(52, 21)
        txtIva.TabIndex = 5
        ' 
        ' txtTotal
        ' 
        txtTotal.Location = New Point(312, 28)
        txtTotal.Name = "txtTotal"
        txtTotal.ReadOnly = True
        txtTotal.Size = New Size(96, 20)
        txtTotal.TabIndex = 4
        txtTotal.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtDto
        ' 
        txtDto.Location = New Point(254, 28)
        txtDto.Name = "txtDto"
        txtDto.Size = New Size(52, 20)
        txtDto.TabIndex = 3
        txtDto.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtSubTotal
        ' 
        txtSubTotal.Location = New Point(160, 28)
        txtSubTotal.Name = "txtSubTotal"
        txtSubTotal.ReadOnly = True
        txtSubTotal.Size = New Size(88, 20)
        txtSubTotal.TabIndex = 2
        txtSubTotal.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtPrecio
        ' 
        txtPrecio.Location = New Point(71, 28)
        txtPrecio.Name = "txtPrecio"
        txtPrecio.Size = New Size(83, 20)
        txtPrecio.TabIndex = 1
        txtPrecio.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtCantidad
        ' 
        txtCantidad.Location = New Point(9, 28)
        txtCantidad.Name = "txtCantidad"
        txtCantidad.Size = New Size(56, 20)
        txtCantidad.TabIndex = 0
        txtCantidad.TextAlign = HorizontalAlignment.Right
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.Blue
        Panel1.Location = New Point(14, 28)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(674, 2)
        Panel1.TabIndex = 120
        ' 
        ' btnBuscarPartida
        ' 
        btnBuscarPartida.BackColor = SystemColors.Control
        btnBuscarPartida.Image = My.Resources.Resources.edit_find_51
        btnBuscarPartida.Location = New Point(668, 5)
        btnBuscarPartida.Name = "btnBuscarPartida"
        btnBuscarPartida.Size = New Size(20, 20)
        btnBuscarPartida.TabIndex = 119
        btnBuscarPartida.UseVisualStyleBackColor = False
        ' 
        ' txtReferencia
        ' 
        txtReferencia.Location = New Point(130, 5)
        txtReferencia.Name = "txtReferencia"
        txtReferencia.Size = New Size(113, 20)
        txtReferencia.TabIndex = 110
        ' 
        ' txtDetalle
        ' 
        txtDetalle.Location = New Point(130, 32)
        txtDetalle.Multiline = True
        txtDetalle.Name = "txtDetalle"
        txtDetalle.Size = New Size(558, 120)
        txtDetalle.TabIndex = 116
        ' 
        ' txtConcepto
        ' 
        txtConcepto.Location = New Point(249, 5)
        txtConcepto.Name = "txtConcepto"
        txtConcepto.Size = New Size(422, 20)
        txtConcepto.TabIndex = 115
        ' 
        ' lbFecha
        ' 
        lbFecha.BorderStyle = BorderStyle.FixedSingle
        lbFecha.Location = New Point(11, 63)
        lbFecha.Name = "lbFecha"
        lbFecha.Size = New Size(93, 13)
        lbFecha.TabIndex = 111
        lbFecha.Visible = False
        ' 
        ' lbFila
        ' 
        lbFila.BorderStyle = BorderStyle.FixedSingle
        lbFila.Location = New Point(11, 195)
        lbFila.Name = "lbFila"
        lbFila.Size = New Size(43, 13)
        lbFila.TabIndex = 112
        lbFila.Visible = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(81, 35)
        Label2.Name = "Label2"
        Label2.Size = New Size(43, 13)
        Label2.TabIndex = 113
        Label2.Text = "Detalle:"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(11, 8)
        Label1.Name = "Label1"
        Label1.Size = New Size(113, 13)
        Label1.TabIndex = 114
        Label1.Text = "Referencia/Concepto:"
        ' 
        ' frmEditarPartidasFacturaExt
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(693, 216)
        Controls.Add(lbTiempoBusquedaProducto)
        Controls.Add(btnAceptar)
        Controls.Add(GroupBox1)
        Controls.Add(Panel1)
        Controls.Add(btnBuscarPartida)
        Controls.Add(txtReferencia)
        Controls.Add(txtDetalle)
        Controls.Add(txtConcepto)
        Controls.Add(lbFecha)
        Controls.Add(lbFila)
        Controls.Add(Label2)
        Controls.Add(Label1)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmEditarPartidasFacturaExt"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Editar Partida Factura"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lbTiempoBusquedaProducto As Label
    Friend WithEvents btnAceptar As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbTipoRetencion As Label
    Friend WithEvents lbtipoIva As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtRet As ComboBox
    Friend WithEvents txtIva As ComboBox
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents txtDto As TextBox
    Friend WithEvents txtSubTotal As TextBox
    Friend WithEvents txtPrecio As TextBox
    Friend WithEvents txtCantidad As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnBuscarPartida As Button
    Friend WithEvents txtReferencia As TextBox
    Friend WithEvents txtDetalle As TextBox
    Friend WithEvents txtConcepto As TextBox
    Friend WithEvents lbFecha As Label
    Friend WithEvents lbFila As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents tmBusqueda As Timer
End Class
