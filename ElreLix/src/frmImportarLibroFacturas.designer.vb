<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportarLibroFacturas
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtFila = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRet = New System.Windows.Forms.TextBox()
        Me.txtRe = New System.Windows.Forms.TextBox()
        Me.txtProvincia = New System.Windows.Forms.TextBox()
        Me.txtPoblacion = New System.Windows.Forms.TextBox()
        Me.txtCodigoPostal = New System.Windows.Forms.TextBox()
        Me.txtPuerta = New System.Windows.Forms.TextBox()
        Me.txtPiso = New System.Windows.Forms.TextBox()
        Me.txtEscalera = New System.Windows.Forms.TextBox()
        Me.txtNumero = New System.Windows.Forms.TextBox()
        Me.txtIva = New System.Windows.Forms.TextBox()
        Me.txtCuotaRet = New System.Windows.Forms.TextBox()
        Me.txtCuotaRe = New System.Windows.Forms.TextBox()
        Me.txtCuotaIva = New System.Windows.Forms.TextBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.txtBase = New System.Windows.Forms.TextBox()
        Me.txtNumFactura = New System.Windows.Forms.TextBox()
        Me.txtColRet = New System.Windows.Forms.TextBox()
        Me.txtColProvincia = New System.Windows.Forms.TextBox()
        Me.txtColPoblacion = New System.Windows.Forms.TextBox()
        Me.txtColRe = New System.Windows.Forms.TextBox()
        Me.txtColCodigoPostal = New System.Windows.Forms.TextBox()
        Me.txtColPuerta = New System.Windows.Forms.TextBox()
        Me.txtColPiso = New System.Windows.Forms.TextBox()
        Me.txtColEscalera = New System.Windows.Forms.TextBox()
        Me.txtColNumero = New System.Windows.Forms.TextBox()
        Me.txtColIva = New System.Windows.Forms.TextBox()
        Me.txtColCuotaRet = New System.Windows.Forms.TextBox()
        Me.txtColCuotaRe = New System.Windows.Forms.TextBox()
        Me.txtColCuotaIva = New System.Windows.Forms.TextBox()
        Me.txtColTotal = New System.Windows.Forms.TextBox()
        Me.txtColBase = New System.Windows.Forms.TextBox()
        Me.txtColNumFactura = New System.Windows.Forms.TextBox()
        Me.txtPais = New System.Windows.Forms.TextBox()
        Me.txtDireccion = New System.Windows.Forms.TextBox()
        Me.txtVia = New System.Windows.Forms.TextBox()
        Me.txtApellido2 = New System.Windows.Forms.TextBox()
        Me.txtApellido1 = New System.Windows.Forms.TextBox()
        Me.txtColPais = New System.Windows.Forms.TextBox()
        Me.txtColDireccion = New System.Windows.Forms.TextBox()
        Me.txtColVia = New System.Windows.Forms.TextBox()
        Me.txtColApellido2 = New System.Windows.Forms.TextBox()
        Me.txtColApellido1 = New System.Windows.Forms.TextBox()
        Me.txtCif = New System.Windows.Forms.TextBox()
        Me.txtColCif = New System.Windows.Forms.TextBox()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.txtColNombre = New System.Windows.Forms.TextBox()
        Me.txtFecha = New System.Windows.Forms.TextBox()
        Me.txtColFecha = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtFila)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(37, 210)
        Me.GroupBox2.TabIndex = 64
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Fila"
        '
        'txtFila
        '
        Me.txtFila.Location = New System.Drawing.Point(5, 32)
        Me.txtFila.Name = "txtFila"
        Me.txtFila.Size = New System.Drawing.Size(28, 20)
        Me.txtFila.TabIndex = 59
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Panel1)
        Me.GroupBox3.Controls.Add(Me.txtRet)
        Me.GroupBox3.Controls.Add(Me.txtRe)
        Me.GroupBox3.Controls.Add(Me.txtProvincia)
        Me.GroupBox3.Controls.Add(Me.txtPoblacion)
        Me.GroupBox3.Controls.Add(Me.txtCodigoPostal)
        Me.GroupBox3.Controls.Add(Me.txtPuerta)
        Me.GroupBox3.Controls.Add(Me.txtPiso)
        Me.GroupBox3.Controls.Add(Me.txtEscalera)
        Me.GroupBox3.Controls.Add(Me.txtNumero)
        Me.GroupBox3.Controls.Add(Me.txtIva)
        Me.GroupBox3.Controls.Add(Me.txtCuotaRet)
        Me.GroupBox3.Controls.Add(Me.txtCuotaRe)
        Me.GroupBox3.Controls.Add(Me.txtCuotaIva)
        Me.GroupBox3.Controls.Add(Me.txtTotal)
        Me.GroupBox3.Controls.Add(Me.txtBase)
        Me.GroupBox3.Controls.Add(Me.txtNumFactura)
        Me.GroupBox3.Controls.Add(Me.txtColRet)
        Me.GroupBox3.Controls.Add(Me.txtColProvincia)
        Me.GroupBox3.Controls.Add(Me.txtColPoblacion)
        Me.GroupBox3.Controls.Add(Me.txtColRe)
        Me.GroupBox3.Controls.Add(Me.txtColCodigoPostal)
        Me.GroupBox3.Controls.Add(Me.txtColPuerta)
        Me.GroupBox3.Controls.Add(Me.txtColPiso)
        Me.GroupBox3.Controls.Add(Me.txtColEscalera)
        Me.GroupBox3.Controls.Add(Me.txtColNumero)
        Me.GroupBox3.Controls.Add(Me.txtColIva)
        Me.GroupBox3.Controls.Add(Me.txtColCuotaRet)
        Me.GroupBox3.Controls.Add(Me.txtColCuotaRe)
        Me.GroupBox3.Controls.Add(Me.txtColCuotaIva)
        Me.GroupBox3.Controls.Add(Me.txtColTotal)
        Me.GroupBox3.Controls.Add(Me.txtColBase)
        Me.GroupBox3.Controls.Add(Me.txtColNumFactura)
        Me.GroupBox3.Controls.Add(Me.txtPais)
        Me.GroupBox3.Controls.Add(Me.txtDireccion)
        Me.GroupBox3.Controls.Add(Me.txtVia)
        Me.GroupBox3.Controls.Add(Me.txtApellido2)
        Me.GroupBox3.Controls.Add(Me.txtApellido1)
        Me.GroupBox3.Controls.Add(Me.txtColPais)
        Me.GroupBox3.Controls.Add(Me.txtColDireccion)
        Me.GroupBox3.Controls.Add(Me.txtColVia)
        Me.GroupBox3.Controls.Add(Me.txtColApellido2)
        Me.GroupBox3.Controls.Add(Me.txtColApellido1)
        Me.GroupBox3.Controls.Add(Me.txtCif)
        Me.GroupBox3.Controls.Add(Me.txtColCif)
        Me.GroupBox3.Controls.Add(Me.txtNombre)
        Me.GroupBox3.Controls.Add(Me.txtColNombre)
        Me.GroupBox3.Controls.Add(Me.txtFecha)
        Me.GroupBox3.Controls.Add(Me.txtColFecha)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(43, 1)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(872, 210)
        Me.GroupBox3.TabIndex = 65
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Columnas"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Blue
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(10, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(856, 2)
        Me.Panel1.TabIndex = 60
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(336, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Apellido2"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(166, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Apellido1"
        '
        'txtRet
        '
        Me.txtRet.Enabled = False
        Me.txtRet.Location = New System.Drawing.Point(628, 32)
        Me.txtRet.Name = "txtRet"
        Me.txtRet.Size = New System.Drawing.Size(34, 20)
        Me.txtRet.TabIndex = 59
        Me.txtRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRe
        '
        Me.txtRe.Enabled = False
        Me.txtRe.Location = New System.Drawing.Point(481, 32)
        Me.txtRe.Name = "txtRe"
        Me.txtRe.Size = New System.Drawing.Size(34, 20)
        Me.txtRe.TabIndex = 59
        Me.txtRe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtProvincia
        '
        Me.txtProvincia.Enabled = False
        Me.txtProvincia.Location = New System.Drawing.Point(356, 174)
        Me.txtProvincia.Name = "txtProvincia"
        Me.txtProvincia.Size = New System.Drawing.Size(232, 20)
        Me.txtProvincia.TabIndex = 59
        '
        'txtPoblacion
        '
        Me.txtPoblacion.Enabled = False
        Me.txtPoblacion.Location = New System.Drawing.Point(106, 174)
        Me.txtPoblacion.Name = "txtPoblacion"
        Me.txtPoblacion.Size = New System.Drawing.Size(226, 20)
        Me.txtPoblacion.TabIndex = 59
        '
        'txtCodigoPostal
        '
        Me.txtCodigoPostal.Enabled = False
        Me.txtCodigoPostal.Location = New System.Drawing.Point(28, 174)
        Me.txtCodigoPostal.Name = "txtCodigoPostal"
        Me.txtCodigoPostal.Size = New System.Drawing.Size(54, 20)
        Me.txtCodigoPostal.TabIndex = 59
        '
        'txtPuerta
        '
        Me.txtPuerta.Enabled = False
        Me.txtPuerta.Location = New System.Drawing.Point(832, 124)
        Me.txtPuerta.Name = "txtPuerta"
        Me.txtPuerta.Size = New System.Drawing.Size(34, 20)
        Me.txtPuerta.TabIndex = 59
        '
        'txtPiso
        '
        Me.txtPiso.Enabled = False
        Me.txtPiso.Location = New System.Drawing.Point(774, 124)
        Me.txtPiso.Name = "txtPiso"
        Me.txtPiso.Size = New System.Drawing.Size(34, 20)
        Me.txtPiso.TabIndex = 59
        '
        'txtEscalera
        '
        Me.txtEscalera.Enabled = False
        Me.txtEscalera.Location = New System.Drawing.Point(716, 124)
        Me.txtEscalera.Name = "txtEscalera"
        Me.txtEscalera.Size = New System.Drawing.Size(34, 20)
        Me.txtEscalera.TabIndex = 59
        '
        'txtNumero
        '
        Me.txtNumero.Enabled = False
        Me.txtNumero.Location = New System.Drawing.Point(661, 124)
        Me.txtNumero.Name = "txtNumero"
        Me.txtNumero.Size = New System.Drawing.Size(34, 20)
        Me.txtNumero.TabIndex = 59
        '
        'txtIva
        '
        Me.txtIva.Enabled = False
        Me.txtIva.Location = New System.Drawing.Point(334, 32)
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(34, 20)
        Me.txtIva.TabIndex = 59
        Me.txtIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRet
        '
        Me.txtCuotaRet.Enabled = False
        Me.txtCuotaRet.Location = New System.Drawing.Point(686, 32)
        Me.txtCuotaRet.Name = "txtCuotaRet"
        Me.txtCuotaRet.Size = New System.Drawing.Size(65, 20)
        Me.txtCuotaRet.TabIndex = 59
        Me.txtCuotaRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaRe
        '
        Me.txtCuotaRe.Enabled = False
        Me.txtCuotaRe.Location = New System.Drawing.Point(539, 32)
        Me.txtCuotaRe.Name = "txtCuotaRe"
        Me.txtCuotaRe.Size = New System.Drawing.Size(65, 20)
        Me.txtCuotaRe.TabIndex = 59
        Me.txtCuotaRe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCuotaIva
        '
        Me.txtCuotaIva.Enabled = False
        Me.txtCuotaIva.Location = New System.Drawing.Point(392, 32)
        Me.txtCuotaIva.Name = "txtCuotaIva"
        Me.txtCuotaIva.Size = New System.Drawing.Size(65, 20)
        Me.txtCuotaIva.TabIndex = 59
        Me.txtCuotaIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotal
        '
        Me.txtTotal.Enabled = False
        Me.txtTotal.Location = New System.Drawing.Point(775, 32)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(91, 20)
        Me.txtTotal.TabIndex = 59
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBase
        '
        Me.txtBase.Enabled = False
        Me.txtBase.Location = New System.Drawing.Point(226, 32)
        Me.txtBase.Name = "txtBase"
        Me.txtBase.Size = New System.Drawing.Size(84, 20)
        Me.txtBase.TabIndex = 59
        Me.txtBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNumFactura
        '
        Me.txtNumFactura.Enabled = False
        Me.txtNumFactura.Location = New System.Drawing.Point(123, 32)
        Me.txtNumFactura.Name = "txtNumFactura"
        Me.txtNumFactura.Size = New System.Drawing.Size(79, 20)
        Me.txtNumFactura.TabIndex = 59
        '
        'txtColRet
        '
        Me.txtColRet.Location = New System.Drawing.Point(610, 32)
        Me.txtColRet.Name = "txtColRet"
        Me.txtColRet.Size = New System.Drawing.Size(18, 20)
        Me.txtColRet.TabIndex = 59
        Me.txtColRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColProvincia
        '
        Me.txtColProvincia.Location = New System.Drawing.Point(338, 174)
        Me.txtColProvincia.Name = "txtColProvincia"
        Me.txtColProvincia.Size = New System.Drawing.Size(18, 20)
        Me.txtColProvincia.TabIndex = 59
        Me.txtColProvincia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColPoblacion
        '
        Me.txtColPoblacion.Location = New System.Drawing.Point(88, 174)
        Me.txtColPoblacion.Name = "txtColPoblacion"
        Me.txtColPoblacion.Size = New System.Drawing.Size(18, 20)
        Me.txtColPoblacion.TabIndex = 59
        Me.txtColPoblacion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColRe
        '
        Me.txtColRe.Location = New System.Drawing.Point(463, 32)
        Me.txtColRe.Name = "txtColRe"
        Me.txtColRe.Size = New System.Drawing.Size(18, 20)
        Me.txtColRe.TabIndex = 59
        Me.txtColRe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColCodigoPostal
        '
        Me.txtColCodigoPostal.Location = New System.Drawing.Point(10, 174)
        Me.txtColCodigoPostal.Name = "txtColCodigoPostal"
        Me.txtColCodigoPostal.Size = New System.Drawing.Size(18, 20)
        Me.txtColCodigoPostal.TabIndex = 59
        Me.txtColCodigoPostal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColPuerta
        '
        Me.txtColPuerta.Location = New System.Drawing.Point(814, 124)
        Me.txtColPuerta.Name = "txtColPuerta"
        Me.txtColPuerta.Size = New System.Drawing.Size(18, 20)
        Me.txtColPuerta.TabIndex = 59
        Me.txtColPuerta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColPiso
        '
        Me.txtColPiso.Location = New System.Drawing.Point(756, 124)
        Me.txtColPiso.Name = "txtColPiso"
        Me.txtColPiso.Size = New System.Drawing.Size(18, 20)
        Me.txtColPiso.TabIndex = 59
        Me.txtColPiso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColEscalera
        '
        Me.txtColEscalera.Location = New System.Drawing.Point(698, 124)
        Me.txtColEscalera.Name = "txtColEscalera"
        Me.txtColEscalera.Size = New System.Drawing.Size(18, 20)
        Me.txtColEscalera.TabIndex = 59
        Me.txtColEscalera.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColNumero
        '
        Me.txtColNumero.Location = New System.Drawing.Point(643, 124)
        Me.txtColNumero.Name = "txtColNumero"
        Me.txtColNumero.Size = New System.Drawing.Size(18, 20)
        Me.txtColNumero.TabIndex = 59
        Me.txtColNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColIva
        '
        Me.txtColIva.Location = New System.Drawing.Point(316, 32)
        Me.txtColIva.Name = "txtColIva"
        Me.txtColIva.Size = New System.Drawing.Size(18, 20)
        Me.txtColIva.TabIndex = 59
        Me.txtColIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColCuotaRet
        '
        Me.txtColCuotaRet.Location = New System.Drawing.Point(668, 32)
        Me.txtColCuotaRet.Name = "txtColCuotaRet"
        Me.txtColCuotaRet.Size = New System.Drawing.Size(18, 20)
        Me.txtColCuotaRet.TabIndex = 59
        Me.txtColCuotaRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColCuotaRe
        '
        Me.txtColCuotaRe.Location = New System.Drawing.Point(521, 32)
        Me.txtColCuotaRe.Name = "txtColCuotaRe"
        Me.txtColCuotaRe.Size = New System.Drawing.Size(18, 20)
        Me.txtColCuotaRe.TabIndex = 59
        Me.txtColCuotaRe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColCuotaIva
        '
        Me.txtColCuotaIva.Location = New System.Drawing.Point(374, 32)
        Me.txtColCuotaIva.Name = "txtColCuotaIva"
        Me.txtColCuotaIva.Size = New System.Drawing.Size(18, 20)
        Me.txtColCuotaIva.TabIndex = 59
        Me.txtColCuotaIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColTotal
        '
        Me.txtColTotal.Location = New System.Drawing.Point(757, 32)
        Me.txtColTotal.Name = "txtColTotal"
        Me.txtColTotal.Size = New System.Drawing.Size(18, 20)
        Me.txtColTotal.TabIndex = 59
        Me.txtColTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColBase
        '
        Me.txtColBase.Location = New System.Drawing.Point(208, 32)
        Me.txtColBase.Name = "txtColBase"
        Me.txtColBase.Size = New System.Drawing.Size(18, 20)
        Me.txtColBase.TabIndex = 59
        Me.txtColBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColNumFactura
        '
        Me.txtColNumFactura.Location = New System.Drawing.Point(105, 32)
        Me.txtColNumFactura.Name = "txtColNumFactura"
        Me.txtColNumFactura.Size = New System.Drawing.Size(18, 20)
        Me.txtColNumFactura.TabIndex = 59
        Me.txtColNumFactura.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPais
        '
        Me.txtPais.Enabled = False
        Me.txtPais.Location = New System.Drawing.Point(612, 174)
        Me.txtPais.Name = "txtPais"
        Me.txtPais.Size = New System.Drawing.Size(254, 20)
        Me.txtPais.TabIndex = 59
        '
        'txtDireccion
        '
        Me.txtDireccion.Enabled = False
        Me.txtDireccion.Location = New System.Drawing.Point(99, 124)
        Me.txtDireccion.Name = "txtDireccion"
        Me.txtDireccion.Size = New System.Drawing.Size(538, 20)
        Me.txtDireccion.TabIndex = 59
        '
        'txtVia
        '
        Me.txtVia.Enabled = False
        Me.txtVia.Location = New System.Drawing.Point(27, 124)
        Me.txtVia.Name = "txtVia"
        Me.txtVia.Size = New System.Drawing.Size(48, 20)
        Me.txtVia.TabIndex = 59
        '
        'txtApellido2
        '
        Me.txtApellido2.Enabled = False
        Me.txtApellido2.Location = New System.Drawing.Point(624, 83)
        Me.txtApellido2.Name = "txtApellido2"
        Me.txtApellido2.Size = New System.Drawing.Size(242, 20)
        Me.txtApellido2.TabIndex = 59
        '
        'txtApellido1
        '
        Me.txtApellido1.Enabled = False
        Me.txtApellido1.Location = New System.Drawing.Point(392, 83)
        Me.txtApellido1.Name = "txtApellido1"
        Me.txtApellido1.Size = New System.Drawing.Size(208, 20)
        Me.txtApellido1.TabIndex = 59
        '
        'txtColPais
        '
        Me.txtColPais.Location = New System.Drawing.Point(594, 174)
        Me.txtColPais.Name = "txtColPais"
        Me.txtColPais.Size = New System.Drawing.Size(18, 20)
        Me.txtColPais.TabIndex = 59
        Me.txtColPais.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColDireccion
        '
        Me.txtColDireccion.Location = New System.Drawing.Point(81, 124)
        Me.txtColDireccion.Name = "txtColDireccion"
        Me.txtColDireccion.Size = New System.Drawing.Size(18, 20)
        Me.txtColDireccion.TabIndex = 59
        Me.txtColDireccion.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColVia
        '
        Me.txtColVia.Location = New System.Drawing.Point(9, 124)
        Me.txtColVia.Name = "txtColVia"
        Me.txtColVia.Size = New System.Drawing.Size(18, 20)
        Me.txtColVia.TabIndex = 59
        Me.txtColVia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColApellido2
        '
        Me.txtColApellido2.Location = New System.Drawing.Point(606, 83)
        Me.txtColApellido2.Name = "txtColApellido2"
        Me.txtColApellido2.Size = New System.Drawing.Size(18, 20)
        Me.txtColApellido2.TabIndex = 59
        Me.txtColApellido2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColApellido1
        '
        Me.txtColApellido1.Location = New System.Drawing.Point(374, 83)
        Me.txtColApellido1.Name = "txtColApellido1"
        Me.txtColApellido1.Size = New System.Drawing.Size(18, 20)
        Me.txtColApellido1.TabIndex = 59
        Me.txtColApellido1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCif
        '
        Me.txtCif.Enabled = False
        Me.txtCif.Location = New System.Drawing.Point(28, 83)
        Me.txtCif.Name = "txtCif"
        Me.txtCif.Size = New System.Drawing.Size(95, 20)
        Me.txtCif.TabIndex = 59
        '
        'txtColCif
        '
        Me.txtColCif.Location = New System.Drawing.Point(10, 83)
        Me.txtColCif.Name = "txtColCif"
        Me.txtColCif.Size = New System.Drawing.Size(18, 20)
        Me.txtColCif.TabIndex = 59
        Me.txtColCif.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNombre
        '
        Me.txtNombre.Enabled = False
        Me.txtNombre.Location = New System.Drawing.Point(147, 83)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(214, 20)
        Me.txtNombre.TabIndex = 59
        '
        'txtColNombre
        '
        Me.txtColNombre.Location = New System.Drawing.Point(129, 83)
        Me.txtColNombre.Name = "txtColNombre"
        Me.txtColNombre.Size = New System.Drawing.Size(18, 20)
        Me.txtColNombre.TabIndex = 59
        Me.txtColNombre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFecha
        '
        Me.txtFecha.Enabled = False
        Me.txtFecha.Location = New System.Drawing.Point(27, 32)
        Me.txtFecha.Name = "txtFecha"
        Me.txtFecha.Size = New System.Drawing.Size(72, 20)
        Me.txtFecha.TabIndex = 59
        '
        'txtColFecha
        '
        Me.txtColFecha.Location = New System.Drawing.Point(9, 32)
        Me.txtColFecha.Name = "txtColFecha"
        Me.txtColFecha.Size = New System.Drawing.Size(18, 20)
        Me.txtColFecha.TabIndex = 59
        Me.txtColFecha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(78, 108)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Dirección:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(665, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(58, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Cuota Ret."
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 108)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(25, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Via:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(593, 158)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(30, 13)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "Pais:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(518, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Cuota R.E."
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(338, 158)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(54, 13)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "Provincia:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(88, 158)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(57, 13)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Población:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(607, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(35, 13)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "%Ret."
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 158)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(63, 13)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Cod. postal:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(391, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(58, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Cuota IVA:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(814, 108)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 13)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Puerta:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(460, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "%R.E."
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(756, 108)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(30, 13)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Piso:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(757, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(34, 13)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Total:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(698, 108)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(31, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Esc.:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(643, 108)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(32, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Num."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(208, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Base imp.:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(316, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "%IVA"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(603, 67)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 13)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Apellido 2:"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(7, 67)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(26, 13)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "CIF:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(373, 67)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(56, 13)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Apellido 1:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(126, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Nombre:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(102, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(47, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Numero:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Fecha:"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(889, 199)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 66
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'frmImportarLibroFacturas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(920, 232)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmImportarLibroFacturas"
        Me.Text = "frmImportarLibroFacturas"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtFila As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtRet As TextBox
    Friend WithEvents txtRe As TextBox
    Friend WithEvents txtProvincia As TextBox
    Friend WithEvents txtPoblacion As TextBox
    Friend WithEvents txtCodigoPostal As TextBox
    Friend WithEvents txtPuerta As TextBox
    Friend WithEvents txtPiso As TextBox
    Friend WithEvents txtEscalera As TextBox
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents txtIva As TextBox
    Friend WithEvents txtCuotaRet As TextBox
    Friend WithEvents txtCuotaRe As TextBox
    Friend WithEvents txtCuotaIva As TextBox
    Friend WithEvents txtTotal As TextBox
    Friend WithEvents txtBase As TextBox
    Friend WithEvents txtNumFactura As TextBox
    Friend WithEvents txtColRet As TextBox
    Friend WithEvents txtColProvincia As TextBox
    Friend WithEvents txtColPoblacion As TextBox
    Friend WithEvents txtColRe As TextBox
    Friend WithEvents txtColCodigoPostal As TextBox
    Friend WithEvents txtColPuerta As TextBox
    Friend WithEvents txtColPiso As TextBox
    Friend WithEvents txtColEscalera As TextBox
    Friend WithEvents txtColNumero As TextBox
    Friend WithEvents txtColIva As TextBox
    Friend WithEvents txtColCuotaRet As TextBox
    Friend WithEvents txtColCuotaRe As TextBox
    Friend WithEvents txtColCuotaIva As TextBox
    Friend WithEvents txtColTotal As TextBox
    Friend WithEvents txtColBase As TextBox
    Friend WithEvents txtPais As TextBox
    Friend WithEvents txtDireccion As TextBox
    Friend WithEvents txtVia As TextBox
    Friend WithEvents txtApellido2 As TextBox
    Friend WithEvents txtApellido1 As TextBox
    Friend WithEvents txtColPais As TextBox
    Friend WithEvents txtColDireccion As TextBox
    Friend WithEvents txtColVia As TextBox
    Friend WithEvents txtColApellido2 As TextBox
    Friend WithEvents txtColApellido1 As TextBox
    Friend WithEvents txtCif As TextBox
    Friend WithEvents txtColCif As TextBox
    Friend WithEvents txtNombre As TextBox
    Friend WithEvents txtColNombre As TextBox
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents txtColFecha As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents btnAceptar As Button
    Friend WithEvents txtColNumFactura As TextBox
End Class
