<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarComercial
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
        Me.Label1 = New Label()
        Me.txtCif = New TextBox()
        Me.Label2 = New Label()
        Me.txtNombre = New TextBox()
        Me.txtApellido1 = New TextBox()
        Me.txtApellido2 = New TextBox()
        Me.Label3 = New Label()
        Me.txtVia = New TextBox()
        Me.Label4 = New Label()
        Me.txtDireccion = New TextBox()
        Me.Label5 = New Label()
        Me.txtNumero = New TextBox()
        Me.Label6 = New Label()
        Me.txtEscalera = New TextBox()
        Me.txtPiso = New TextBox()
        Me.txtPuerta = New TextBox()
        Me.Label7 = New Label()
        Me.txtCodigoPostal = New TextBox()
        Me.Label8 = New Label()
        Me.txtPoblacion = New TextBox()
        Me.Label9 = New Label()
        Me.txtProvincia = New TextBox()
        Me.Label10 = New Label()
        Me.txtPais = New TextBox()
        Me.Label11 = New Label()
        Me.txtFormaPago = New ComboBox()
        Me.Label12 = New Label()
        Me.txtPlazos = New NumericUpDown()
        Me.Label13 = New Label()
        Me.txtIban = New TextBox()
        Me.Label14 = New Label()
        Me.txtSerie = New TextBox()
        Me.Label15 = New Label()
        Me.lbNombrePatrocinador = New Label()
        Me.btnBuscarPatrocinador = New Button()
        Me.lbIdPatrocinador = New Label()
        Me.lbid = New Label()
        Me.btnAceptar = New Button()
        Me.dgComisiones = New DataGridView()
        Me.SuspendLayout()
        Me.Label1.Location = New Point(8, 11)
        Me.Label1.Size = New Size(30, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "CIF"
        Me.txtCif.Location = New Point(44, 8)
        Me.txtCif.Size = New Size(100, 22)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Tag = "cif"
        Me.Label2.Location = New Point(150, 11)
        Me.Label2.Size = New Size(48, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Nombre"
        Me.txtNombre.Location = New Point(204, 8)
        Me.txtNombre.Size = New Size(140, 22)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Tag = "nombre"
        Me.txtApellido1.Location = New Point(350, 8)
        Me.txtApellido1.Size = New Size(110, 22)
        Me.txtApellido1.Name = "txtApellido1"
        Me.txtApellido1.Tag = "apellido1"
        Me.txtApellido2.Location = New Point(466, 8)
        Me.txtApellido2.Size = New Size(110, 22)
        Me.txtApellido2.Name = "txtApellido2"
        Me.txtApellido2.Tag = "apellido2"
        Me.Label3.Location = New Point(8, 37)
        Me.Label3.Size = New Size(30, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Vía"
        Me.txtVia.Location = New Point(44, 34)
        Me.txtVia.Size = New Size(80, 22)
        Me.txtVia.Name = "txtVia"
        Me.txtVia.Tag = "via"
        Me.Label4.Location = New Point(130, 37)
        Me.Label4.Size = New Size(69, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Dirección"
        Me.txtDireccion.Location = New Point(205, 34)
        Me.txtDireccion.Size = New Size(220, 22)
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Tag = "direccion"
        Me.Label5.Location = New Point(431, 37)
        Me.Label5.Size = New Size(30, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Nº"
        Me.txtNumero.Location = New Point(467, 34)
        Me.txtNumero.Size = New Size(40, 22)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Tag = "numero"
        Me.Label6.Location = New Point(513, 37)
        Me.Label6.Size = New Size(90, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Esc/Piso/Pta"
        Me.txtEscalera.Location = New Point(8, 60)
        Me.txtEscalera.Size = New Size(30, 22)
        Me.txtEscalera.Name = "txtEscalera"
        Me.txtEscalera.Tag = "escalera"
        Me.txtPiso.Location = New Point(44, 60)
        Me.txtPiso.Size = New Size(30, 22)
        Me.txtPiso.Name = "txtPiso"
        Me.txtPiso.Tag = "piso"
        Me.txtPuerta.Location = New Point(80, 60)
        Me.txtPuerta.Size = New Size(30, 22)
        Me.txtPuerta.Name = "txtPuerta"
        Me.txtPuerta.Tag = "puerta"
        Me.Label7.Location = New Point(8, 89)
        Me.Label7.Size = New Size(34, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "C.P."
        Me.txtCodigoPostal.Location = New Point(48, 86)
        Me.txtCodigoPostal.Size = New Size(60, 22)
        Me.txtCodigoPostal.Name = "txtCodigoPostal"
        Me.txtCodigoPostal.Tag = "codigopostal"
        Me.Label8.Location = New Point(114, 89)
        Me.Label8.Size = New Size(69, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Población"
        Me.txtPoblacion.Location = New Point(189, 86)
        Me.txtPoblacion.Size = New Size(150, 22)
        Me.txtPoblacion.Name = "txtPoblacion"
        Me.txtPoblacion.Tag = "poblacion"
        Me.Label9.Location = New Point(345, 89)
        Me.Label9.Size = New Size(69, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Provincia"
        Me.txtProvincia.Location = New Point(420, 86)
        Me.txtProvincia.Size = New Size(110, 22)
        Me.txtProvincia.Name = "txtProvincia"
        Me.txtProvincia.Tag = "provincia"
        Me.Label10.Location = New Point(536, 89)
        Me.Label10.Size = New Size(34, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "País"
        Me.txtPais.Location = New Point(8, 112)
        Me.txtPais.Size = New Size(90, 22)
        Me.txtPais.Name = "txtPais"
        Me.txtPais.Tag = "pais"
        Me.Label11.Location = New Point(8, 141)
        Me.Label11.Size = New Size(97, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Forma de pago"
        Me.txtFormaPago.Location = New Point(111, 138)
        Me.txtFormaPago.Size = New Size(140, 22)
        Me.txtFormaPago.Items.AddRange(New Object() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE", "CONFIRMING"})
        Me.txtFormaPago.Name = "txtFormaPago"
        Me.Label12.Location = New Point(257, 141)
        Me.Label12.Size = New Size(48, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Plazos"
        Me.txtPlazos.Location = New Point(311, 138)
        Me.txtPlazos.Size = New Size(50, 22)
        Me.txtPlazos.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.txtPlazos.Name = "txtPlazos"
        Me.Label13.Location = New Point(367, 141)
        Me.Label13.Size = New Size(34, 22)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "IBAN"
        Me.txtIban.Location = New Point(407, 138)
        Me.txtIban.Size = New Size(200, 22)
        Me.txtIban.Name = "txtIban"
        Me.txtIban.Tag = "iban"
        Me.Label14.Location = New Point(8, 167)
        Me.Label14.Size = New Size(41, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Serie"
        Me.txtSerie.Location = New Point(55, 164)
        Me.txtSerie.Size = New Size(60, 22)
        Me.txtSerie.Name = "txtSerie"
        Me.txtSerie.Tag = "serie"
        Me.Label15.Location = New Point(121, 167)
        Me.Label15.Size = New Size(90, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Patrocinador"
        Me.lbNombrePatrocinador.Location = New Point(217, 167)
        Me.lbNombrePatrocinador.Size = New Size(240, 22)
        Me.lbNombrePatrocinador.Name = "lbNombrePatrocinador"
        Me.lbNombrePatrocinador.Text = ""
        Me.btnBuscarPatrocinador.Location = New Point(463, 164)
        Me.btnBuscarPatrocinador.Size = New Size(60, 22)
        Me.btnBuscarPatrocinador.Name = "btnBuscarPatrocinador"
        Me.btnBuscarPatrocinador.Text = "Buscar"
        Me.lbIdPatrocinador.Visible = False
        Me.lbIdPatrocinador.Location = New Point(8, 190)
        Me.lbIdPatrocinador.Size = New Size(10, 22)
        Me.lbIdPatrocinador.Name = "lbIdPatrocinador"
        Me.lbid.Visible = False
        Me.lbid.Location = New Point(24, 190)
        Me.lbid.Size = New Size(10, 22)
        Me.lbid.Name = "lbid"
        Me.btnAceptar.Location = New Point(40, 190)
        Me.btnAceptar.Size = New Size(90, 22)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Text = "Aceptar"
        ' Las comisiones del comercial: nivel (0 sus ventas, 1 el patrocinador...), concepto y porcentaje.
        Me.dgComisiones.Location = New Point(8, 218)
        Me.dgComisiones.Size = New Size(624, 76)
        Me.dgComisiones.Name = "dgComisiones"
        Me.dgComisiones.RowHeadersVisible = False
        Me.dgComisiones.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(640, 300)
        Me.Controls.Add(Me.dgComisiones)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.lbIdPatrocinador)
        Me.Controls.Add(Me.btnBuscarPatrocinador)
        Me.Controls.Add(Me.lbNombrePatrocinador)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtSerie)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtIban)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtPlazos)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtFormaPago)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtPais)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtProvincia)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPoblacion)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtCodigoPostal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtPuerta)
        Me.Controls.Add(Me.txtPiso)
        Me.Controls.Add(Me.txtEscalera)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtNumero)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDireccion)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtVia)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtApellido2)
        Me.Controls.Add(Me.txtApellido1)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCif)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmEditarComercial"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Comercial"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtCif As TextBox
    Friend WithEvents dgComisiones As DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents txtApellido1 As TextBox
    Friend WithEvents txtApellido2 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtVia As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtDireccion As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtEscalera As TextBox
    Friend WithEvents txtPiso As TextBox
    Friend WithEvents txtPuerta As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtCodigoPostal As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtPoblacion As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtProvincia As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtPais As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtFormaPago As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtPlazos As NumericUpDown
    Friend WithEvents Label13 As Label
    Friend WithEvents txtIban As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtSerie As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents lbNombrePatrocinador As Label
    Friend WithEvents btnBuscarPatrocinador As Button
    Friend WithEvents lbIdPatrocinador As Label
    Friend WithEvents lbid As Label
    Friend WithEvents btnAceptar As Button
End Class
