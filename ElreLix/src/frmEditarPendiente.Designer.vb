<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarPendiente
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.gb1 = New GroupBox()
        Me.Label1 = New Label()
        Me.txtActividad = New ComboBox()
        Me.Label2 = New Label()
        Me.txtFecha = New TextBox()
        Me.Label3 = New Label()
        Me.txtCif = New TextBox()
        Me.btnBuscarCliente = New Button()
        Me.txtNombre = New TextBox()
        Me.Label4 = New Label()
        Me.txtReferenciaPartida = New TextBox()
        Me.btnBuscarPartida = New Button()
        Me.Label5 = New Label()
        Me.txtConcepto = New TextBox()
        Me.Label6 = New Label()
        Me.txtCantidad = New TextBox()
        Me.Label7 = New Label()
        Me.txtPrecio = New TextBox()
        Me.Label8 = New Label()
        Me.txtSubTotal = New TextBox()
        Me.Label9 = New Label()
        Me.txtDto = New TextBox()
        Me.Label10 = New Label()
        Me.txtTotal = New TextBox()
        Me.Label11 = New Label()
        Me.txtIva = New ComboBox()
        Me.Label12 = New Label()
        Me.txtRet = New ComboBox()
        Me.lbidpartida = New Label()
        Me.lbidcliente = New Label()
        Me.lbtipoIva = New Label()
        Me.lbTipoRetencion = New Label()
        Me.btnAceptarPartida = New Button()
        Me.SuspendLayout()
        Me.gb1.Location = New Point(8, 8)
        Me.gb1.Size = New Size(620, 200)
        Me.gb1.Name = "gb1"
        Me.Label1.Location = New Point(8, 21)
        Me.Label1.Size = New Size(69, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Actividad"
        Me.txtActividad.Location = New Point(83, 18)
        Me.txtActividad.Size = New Size(300, 22)
        Me.txtActividad.Name = "txtActividad"
        Me.Label2.Location = New Point(389, 21)
        Me.Label2.Size = New Size(41, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Fecha"
        Me.txtFecha.Location = New Point(436, 18)
        Me.txtFecha.Size = New Size(90, 22)
        Me.txtFecha.Name = "txtFecha"
        Me.Label3.Location = New Point(8, 47)
        Me.Label3.Size = New Size(55, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Cliente"
        Me.txtCif.Location = New Point(69, 44)
        Me.txtCif.Size = New Size(100, 22)
        Me.txtCif.Name = "txtCif"
        Me.btnBuscarCliente.Location = New Point(175, 44)
        Me.btnBuscarCliente.Size = New Size(60, 22)
        Me.btnBuscarCliente.Name = "btnBuscarCliente"
        Me.btnBuscarCliente.Text = "Buscar"
        Me.txtNombre.Location = New Point(241, 44)
        Me.txtNombre.Size = New Size(300, 22)
        Me.txtNombre.Name = "txtNombre"
        Me.Label4.Location = New Point(8, 73)
        Me.Label4.Size = New Size(76, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Referencia"
        Me.txtReferenciaPartida.Location = New Point(90, 70)
        Me.txtReferenciaPartida.Size = New Size(120, 22)
        Me.txtReferenciaPartida.Name = "txtReferenciaPartida"
        Me.btnBuscarPartida.Location = New Point(216, 70)
        Me.btnBuscarPartida.Size = New Size(60, 22)
        Me.btnBuscarPartida.Name = "btnBuscarPartida"
        Me.btnBuscarPartida.Text = "Buscar"
        Me.Label5.Location = New Point(8, 99)
        Me.Label5.Size = New Size(62, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Concepto"
        Me.txtConcepto.Location = New Point(76, 96)
        Me.txtConcepto.Size = New Size(480, 22)
        Me.txtConcepto.Name = "txtConcepto"
        Me.Label6.Location = New Point(8, 125)
        Me.Label6.Size = New Size(62, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Cantidad"
        Me.txtCantidad.Location = New Point(76, 122)
        Me.txtCantidad.Size = New Size(70, 22)
        Me.txtCantidad.Name = "txtCantidad"
        Me.Label7.Location = New Point(152, 125)
        Me.Label7.Size = New Size(48, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Precio"
        Me.txtPrecio.Location = New Point(206, 122)
        Me.txtPrecio.Size = New Size(80, 22)
        Me.txtPrecio.Name = "txtPrecio"
        Me.Label8.Location = New Point(292, 125)
        Me.Label8.Size = New Size(62, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Subtotal"
        Me.txtSubTotal.Location = New Point(360, 122)
        Me.txtSubTotal.Size = New Size(80, 22)
        Me.txtSubTotal.Name = "txtSubTotal"
        Me.Label9.Location = New Point(446, 125)
        Me.Label9.Size = New Size(41, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Dto %"
        Me.txtDto.Location = New Point(493, 122)
        Me.txtDto.Size = New Size(50, 22)
        Me.txtDto.Name = "txtDto"
        Me.Label10.Location = New Point(8, 151)
        Me.Label10.Size = New Size(41, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Total"
        Me.txtTotal.Location = New Point(55, 148)
        Me.txtTotal.Size = New Size(90, 22)
        Me.txtTotal.Name = "txtTotal"
        Me.Label11.Location = New Point(151, 151)
        Me.Label11.Size = New Size(30, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "IVA"
        Me.txtIva.Location = New Point(187, 148)
        Me.txtIva.Size = New Size(70, 22)
        Me.txtIva.Name = "txtIva"
        Me.Label12.Location = New Point(263, 151)
        Me.Label12.Size = New Size(69, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Retención"
        Me.txtRet.Location = New Point(338, 148)
        Me.txtRet.Size = New Size(70, 22)
        Me.txtRet.Name = "txtRet"
        Me.lbidpartida.Visible = False
        Me.lbidpartida.Location = New Point(8, 212)
        Me.lbidpartida.Size = New Size(10, 22)
        Me.lbidpartida.Name = "lbidpartida"
        Me.lbidcliente.Visible = False
        Me.lbidcliente.Location = New Point(24, 212)
        Me.lbidcliente.Size = New Size(10, 22)
        Me.lbidcliente.Name = "lbidcliente"
        Me.lbtipoIva.Visible = False
        Me.lbtipoIva.Location = New Point(40, 212)
        Me.lbtipoIva.Size = New Size(10, 22)
        Me.lbtipoIva.Name = "lbtipoIva"
        Me.lbTipoRetencion.Visible = False
        Me.lbTipoRetencion.Location = New Point(56, 212)
        Me.lbTipoRetencion.Size = New Size(10, 22)
        Me.lbTipoRetencion.Name = "lbTipoRetencion"
        Me.btnAceptarPartida.Location = New Point(72, 212)
        Me.btnAceptarPartida.Size = New Size(90, 22)
        Me.btnAceptarPartida.Name = "btnAceptarPartida"
        Me.btnAceptarPartida.Text = "Aceptar"
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(640, 330)
        Me.Controls.Add(Me.btnAceptarPartida)
        Me.Controls.Add(Me.lbTipoRetencion)
        Me.Controls.Add(Me.lbtipoIva)
        Me.Controls.Add(Me.lbidcliente)
        Me.Controls.Add(Me.lbidpartida)
        Me.gb1.Controls.Add(Me.txtRet)
        Me.gb1.Controls.Add(Me.Label12)
        Me.gb1.Controls.Add(Me.txtIva)
        Me.gb1.Controls.Add(Me.Label11)
        Me.gb1.Controls.Add(Me.txtTotal)
        Me.gb1.Controls.Add(Me.Label10)
        Me.gb1.Controls.Add(Me.txtDto)
        Me.gb1.Controls.Add(Me.Label9)
        Me.gb1.Controls.Add(Me.txtSubTotal)
        Me.gb1.Controls.Add(Me.Label8)
        Me.gb1.Controls.Add(Me.txtPrecio)
        Me.gb1.Controls.Add(Me.Label7)
        Me.gb1.Controls.Add(Me.txtCantidad)
        Me.gb1.Controls.Add(Me.Label6)
        Me.gb1.Controls.Add(Me.txtConcepto)
        Me.gb1.Controls.Add(Me.Label5)
        Me.gb1.Controls.Add(Me.btnBuscarPartida)
        Me.gb1.Controls.Add(Me.txtReferenciaPartida)
        Me.gb1.Controls.Add(Me.Label4)
        Me.gb1.Controls.Add(Me.txtNombre)
        Me.gb1.Controls.Add(Me.btnBuscarCliente)
        Me.gb1.Controls.Add(Me.txtCif)
        Me.gb1.Controls.Add(Me.Label3)
        Me.gb1.Controls.Add(Me.txtFecha)
        Me.gb1.Controls.Add(Me.Label2)
        Me.gb1.Controls.Add(Me.txtActividad)
        Me.gb1.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gb1)
        Me.Name = "frmEditarPendiente"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Pendiente de facturar"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents gb1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtCif As TextBox
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtReferenciaPartida As TextBox
    Friend WithEvents btnBuscarPartida As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents txtConcepto As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtCantidad As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtPrecio As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtSubTotal As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtDto As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtIva As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtRet As ComboBox
    Friend WithEvents lbidpartida As Label
    Friend WithEvents lbidcliente As Label
    Friend WithEvents lbtipoIva As Label
    Friend WithEvents lbTipoRetencion As Label
    Friend WithEvents btnAceptarPartida As Button
End Class
