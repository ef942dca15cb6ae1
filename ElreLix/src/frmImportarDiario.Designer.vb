<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportarDiario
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
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtFilaAsientos = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lbPersonalizado = New System.Windows.Forms.Label()
        Me.txtDebeAsiento = New System.Windows.Forms.TextBox()
        Me.txtHaberAsiento = New System.Windows.Forms.TextBox()
        Me.txtConceptoAsiento = New System.Windows.Forms.TextBox()
        Me.txtSubcuentaAsiento = New System.Windows.Forms.TextBox()
        Me.txtColDebeAsiento = New System.Windows.Forms.TextBox()
        Me.txtColHaberAsiento = New System.Windows.Forms.TextBox()
        Me.txtColConceptoAsiento = New System.Windows.Forms.TextBox()
        Me.txtColSubCuentaAsiento = New System.Windows.Forms.TextBox()
        Me.txtFechaAsiento = New System.Windows.Forms.TextBox()
        Me.txtColFechaAsiento = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.tabDiario = New System.Windows.Forms.TabControl()
        Me.tpAsientos = New System.Windows.Forms.TabPage()
        Me.cbApertura = New System.Windows.Forms.CheckBox()
        Me.tpTesoreria = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtFilaBanco = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtReferenciaBanco2 = New System.Windows.Forms.TextBox()
        Me.txtReferenciaBanco1 = New System.Windows.Forms.TextBox()
        Me.txtImporteBanco = New System.Windows.Forms.TextBox()
        Me.txtColReferenciaBanco2 = New System.Windows.Forms.TextBox()
        Me.txtColReferenciaBanco1 = New System.Windows.Forms.TextBox()
        Me.txtConceptoBanco = New System.Windows.Forms.TextBox()
        Me.txtColImporteBanco = New System.Windows.Forms.TextBox()
        Me.txtColConceptoBanco = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFechaBanco = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtColFechaBanco = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbIdSubCuentaBanco = New System.Windows.Forms.Label()
        Me.btnBuscarCuentaBanco = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDescripcionCuentaBanco = New System.Windows.Forms.TextBox()
        Me.txtSubCuentaBanco = New System.Windows.Forms.TextBox()
        Me.tpResumenNomina = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtPlanMensionesNomina = New System.Windows.Forms.TextBox()
        Me.txtTc1Nomina = New System.Windows.Forms.TextBox()
        Me.txtSsEmpresaNomina = New System.Windows.Forms.TextBox()
        Me.txtColPlanpensionesNomina = New System.Windows.Forms.TextBox()
        Me.txtDevengadoNomina = New System.Windows.Forms.TextBox()
        Me.txtColTc1Nomina = New System.Windows.Forms.TextBox()
        Me.txtIrpfNomina = New System.Windows.Forms.TextBox()
        Me.txtColSegSocialNomina = New System.Windows.Forms.TextBox()
        Me.txtMesNomina = New System.Windows.Forms.TextBox()
        Me.txtLiquidoNomina = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtColDevengado = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtColIrpfNomina = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTrabajadorNomina = New System.Windows.Forms.TextBox()
        Me.txtColMesNomina = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtColLiquidoNomina = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtColTrabajadorNomina = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtFilaNomina = New System.Windows.Forms.TextBox()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.tabDiario.SuspendLayout()
        Me.tpAsientos.SuspendLayout()
        Me.tpTesoreria.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tpResumenNomina.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtFilaAsientos)
        Me.GroupBox4.Location = New System.Drawing.Point(2, 2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(37, 60)
        Me.GroupBox4.TabIndex = 66
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Fila"
        '
        'txtFilaAsientos
        '
        Me.txtFilaAsientos.Location = New System.Drawing.Point(5, 32)
        Me.txtFilaAsientos.Name = "txtFilaAsientos"
        Me.txtFilaAsientos.Size = New System.Drawing.Size(28, 20)
        Me.txtFilaAsientos.TabIndex = 59
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lbPersonalizado)
        Me.GroupBox5.Controls.Add(Me.txtDebeAsiento)
        Me.GroupBox5.Controls.Add(Me.txtHaberAsiento)
        Me.GroupBox5.Controls.Add(Me.txtConceptoAsiento)
        Me.GroupBox5.Controls.Add(Me.txtSubcuentaAsiento)
        Me.GroupBox5.Controls.Add(Me.txtColDebeAsiento)
        Me.GroupBox5.Controls.Add(Me.txtColHaberAsiento)
        Me.GroupBox5.Controls.Add(Me.txtColConceptoAsiento)
        Me.GroupBox5.Controls.Add(Me.txtColSubCuentaAsiento)
        Me.GroupBox5.Controls.Add(Me.txtFechaAsiento)
        Me.GroupBox5.Controls.Add(Me.txtColFechaAsiento)
        Me.GroupBox5.Controls.Add(Me.Label34)
        Me.GroupBox5.Controls.Add(Me.Label46)
        Me.GroupBox5.Controls.Add(Me.Label49)
        Me.GroupBox5.Controls.Add(Me.Label55)
        Me.GroupBox5.Controls.Add(Me.Label56)
        Me.GroupBox5.Location = New System.Drawing.Point(45, 2)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(859, 60)
        Me.GroupBox5.TabIndex = 67
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Columnas"
        '
        'lbPersonalizado
        '
        Me.lbPersonalizado.AutoSize = True
        Me.lbPersonalizado.Location = New System.Drawing.Point(264, 17)
        Me.lbPersonalizado.Name = "lbPersonalizado"
        Me.lbPersonalizado.Size = New System.Drawing.Size(13, 13)
        Me.lbPersonalizado.TabIndex = 60
        Me.lbPersonalizado.Text = "0"
        Me.lbPersonalizado.Visible = False
        '
        'txtDebeAsiento
        '
        Me.txtDebeAsiento.Enabled = False
        Me.txtDebeAsiento.Location = New System.Drawing.Point(629, 32)
        Me.txtDebeAsiento.Name = "txtDebeAsiento"
        Me.txtDebeAsiento.Size = New System.Drawing.Size(95, 20)
        Me.txtDebeAsiento.TabIndex = 59
        Me.txtDebeAsiento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHaberAsiento
        '
        Me.txtHaberAsiento.Enabled = False
        Me.txtHaberAsiento.Location = New System.Drawing.Point(748, 32)
        Me.txtHaberAsiento.Name = "txtHaberAsiento"
        Me.txtHaberAsiento.Size = New System.Drawing.Size(104, 20)
        Me.txtHaberAsiento.TabIndex = 59
        Me.txtHaberAsiento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtConceptoAsiento
        '
        Me.txtConceptoAsiento.Location = New System.Drawing.Point(226, 32)
        Me.txtConceptoAsiento.Name = "txtConceptoAsiento"
        Me.txtConceptoAsiento.Size = New System.Drawing.Size(379, 20)
        Me.txtConceptoAsiento.TabIndex = 59
        '
        'txtSubcuentaAsiento
        '
        Me.txtSubcuentaAsiento.Enabled = False
        Me.txtSubcuentaAsiento.Location = New System.Drawing.Point(123, 32)
        Me.txtSubcuentaAsiento.Name = "txtSubcuentaAsiento"
        Me.txtSubcuentaAsiento.Size = New System.Drawing.Size(79, 20)
        Me.txtSubcuentaAsiento.TabIndex = 59
        '
        'txtColDebeAsiento
        '
        Me.txtColDebeAsiento.Location = New System.Drawing.Point(611, 32)
        Me.txtColDebeAsiento.Name = "txtColDebeAsiento"
        Me.txtColDebeAsiento.Size = New System.Drawing.Size(18, 20)
        Me.txtColDebeAsiento.TabIndex = 59
        Me.txtColDebeAsiento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColHaberAsiento
        '
        Me.txtColHaberAsiento.Location = New System.Drawing.Point(730, 32)
        Me.txtColHaberAsiento.Name = "txtColHaberAsiento"
        Me.txtColHaberAsiento.Size = New System.Drawing.Size(18, 20)
        Me.txtColHaberAsiento.TabIndex = 59
        Me.txtColHaberAsiento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColConceptoAsiento
        '
        Me.txtColConceptoAsiento.Location = New System.Drawing.Point(208, 32)
        Me.txtColConceptoAsiento.Name = "txtColConceptoAsiento"
        Me.txtColConceptoAsiento.Size = New System.Drawing.Size(18, 20)
        Me.txtColConceptoAsiento.TabIndex = 59
        Me.txtColConceptoAsiento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColSubCuentaAsiento
        '
        Me.txtColSubCuentaAsiento.Location = New System.Drawing.Point(105, 32)
        Me.txtColSubCuentaAsiento.Name = "txtColSubCuentaAsiento"
        Me.txtColSubCuentaAsiento.Size = New System.Drawing.Size(18, 20)
        Me.txtColSubCuentaAsiento.TabIndex = 59
        Me.txtColSubCuentaAsiento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFechaAsiento
        '
        Me.txtFechaAsiento.Enabled = False
        Me.txtFechaAsiento.Location = New System.Drawing.Point(27, 32)
        Me.txtFechaAsiento.Name = "txtFechaAsiento"
        Me.txtFechaAsiento.Size = New System.Drawing.Size(72, 20)
        Me.txtFechaAsiento.TabIndex = 59
        '
        'txtColFechaAsiento
        '
        Me.txtColFechaAsiento.Location = New System.Drawing.Point(9, 32)
        Me.txtColFechaAsiento.Name = "txtColFechaAsiento"
        Me.txtColFechaAsiento.Size = New System.Drawing.Size(18, 20)
        Me.txtColFechaAsiento.TabIndex = 59
        Me.txtColFechaAsiento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(608, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(36, 13)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Debe:"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(730, 16)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(36, 13)
        Me.Label46.TabIndex = 0
        Me.Label46.Text = "Haber"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(208, 16)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(56, 13)
        Me.Label49.TabIndex = 0
        Me.Label49.Text = "Concepto:"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(102, 16)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(62, 13)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "Subcuenta:"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(6, 16)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(40, 13)
        Me.Label56.TabIndex = 0
        Me.Label56.Text = "Fecha:"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(888, 206)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 68
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'tabDiario
        '
        Me.tabDiario.Controls.Add(Me.tpAsientos)
        Me.tabDiario.Controls.Add(Me.tpTesoreria)
        Me.tabDiario.Controls.Add(Me.tpResumenNomina)
        Me.tabDiario.Location = New System.Drawing.Point(1, 2)
        Me.tabDiario.Name = "tabDiario"
        Me.tabDiario.SelectedIndex = 0
        Me.tabDiario.Size = New System.Drawing.Size(914, 232)
        Me.tabDiario.TabIndex = 69
        '
        'tpAsientos
        '
        Me.tpAsientos.BackColor = System.Drawing.Color.White
        Me.tpAsientos.Controls.Add(Me.cbApertura)
        Me.tpAsientos.Controls.Add(Me.GroupBox4)
        Me.tpAsientos.Controls.Add(Me.GroupBox5)
        Me.tpAsientos.Location = New System.Drawing.Point(4, 22)
        Me.tpAsientos.Name = "tpAsientos"
        Me.tpAsientos.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAsientos.Size = New System.Drawing.Size(906, 206)
        Me.tpAsientos.TabIndex = 0
        Me.tpAsientos.Text = "Asientos"
        '
        'cbApertura
        '
        Me.cbApertura.AutoSize = True
        Me.cbApertura.Location = New System.Drawing.Point(7, 68)
        Me.cbApertura.Name = "cbApertura"
        Me.cbApertura.Size = New System.Drawing.Size(66, 17)
        Me.cbApertura.TabIndex = 68
        Me.cbApertura.Text = "Apertura"
        Me.cbApertura.UseVisualStyleBackColor = True
        '
        'tpTesoreria
        '
        Me.tpTesoreria.BackColor = System.Drawing.Color.White
        Me.tpTesoreria.Controls.Add(Me.GroupBox1)
        Me.tpTesoreria.Controls.Add(Me.GroupBox2)
        Me.tpTesoreria.Controls.Add(Me.lbIdSubCuentaBanco)
        Me.tpTesoreria.Controls.Add(Me.btnBuscarCuentaBanco)
        Me.tpTesoreria.Controls.Add(Me.Label4)
        Me.tpTesoreria.Controls.Add(Me.txtDescripcionCuentaBanco)
        Me.tpTesoreria.Controls.Add(Me.txtSubCuentaBanco)
        Me.tpTesoreria.Location = New System.Drawing.Point(4, 22)
        Me.tpTesoreria.Name = "tpTesoreria"
        Me.tpTesoreria.Padding = New System.Windows.Forms.Padding(3)
        Me.tpTesoreria.Size = New System.Drawing.Size(906, 206)
        Me.tpTesoreria.TabIndex = 1
        Me.tpTesoreria.Text = "Tesoreria"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtFilaBanco)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(37, 60)
        Me.GroupBox1.TabIndex = 68
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Fila"
        '
        'txtFilaBanco
        '
        Me.txtFilaBanco.Location = New System.Drawing.Point(5, 32)
        Me.txtFilaBanco.Name = "txtFilaBanco"
        Me.txtFilaBanco.Size = New System.Drawing.Size(28, 20)
        Me.txtFilaBanco.TabIndex = 59
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtReferenciaBanco2)
        Me.GroupBox2.Controls.Add(Me.txtReferenciaBanco1)
        Me.GroupBox2.Controls.Add(Me.txtImporteBanco)
        Me.GroupBox2.Controls.Add(Me.txtColReferenciaBanco2)
        Me.GroupBox2.Controls.Add(Me.txtColReferenciaBanco1)
        Me.GroupBox2.Controls.Add(Me.txtConceptoBanco)
        Me.GroupBox2.Controls.Add(Me.txtColImporteBanco)
        Me.GroupBox2.Controls.Add(Me.txtColConceptoBanco)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtFechaBanco)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.txtColFechaBanco)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(52, 52)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(848, 60)
        Me.GroupBox2.TabIndex = 69
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Columnas"
        '
        'txtReferenciaBanco2
        '
        Me.txtReferenciaBanco2.Enabled = False
        Me.txtReferenciaBanco2.Location = New System.Drawing.Point(741, 32)
        Me.txtReferenciaBanco2.Name = "txtReferenciaBanco2"
        Me.txtReferenciaBanco2.Size = New System.Drawing.Size(95, 20)
        Me.txtReferenciaBanco2.TabIndex = 59
        Me.txtReferenciaBanco2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtReferenciaBanco1
        '
        Me.txtReferenciaBanco1.Enabled = False
        Me.txtReferenciaBanco1.Location = New System.Drawing.Point(622, 32)
        Me.txtReferenciaBanco1.Name = "txtReferenciaBanco1"
        Me.txtReferenciaBanco1.Size = New System.Drawing.Size(95, 20)
        Me.txtReferenciaBanco1.TabIndex = 59
        Me.txtReferenciaBanco1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtImporteBanco
        '
        Me.txtImporteBanco.Enabled = False
        Me.txtImporteBanco.Location = New System.Drawing.Point(503, 32)
        Me.txtImporteBanco.Name = "txtImporteBanco"
        Me.txtImporteBanco.Size = New System.Drawing.Size(95, 20)
        Me.txtImporteBanco.TabIndex = 59
        Me.txtImporteBanco.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColReferenciaBanco2
        '
        Me.txtColReferenciaBanco2.Location = New System.Drawing.Point(723, 32)
        Me.txtColReferenciaBanco2.Name = "txtColReferenciaBanco2"
        Me.txtColReferenciaBanco2.Size = New System.Drawing.Size(18, 20)
        Me.txtColReferenciaBanco2.TabIndex = 59
        Me.txtColReferenciaBanco2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColReferenciaBanco1
        '
        Me.txtColReferenciaBanco1.Location = New System.Drawing.Point(604, 32)
        Me.txtColReferenciaBanco1.Name = "txtColReferenciaBanco1"
        Me.txtColReferenciaBanco1.Size = New System.Drawing.Size(18, 20)
        Me.txtColReferenciaBanco1.TabIndex = 59
        Me.txtColReferenciaBanco1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtConceptoBanco
        '
        Me.txtConceptoBanco.Enabled = False
        Me.txtConceptoBanco.Location = New System.Drawing.Point(123, 32)
        Me.txtConceptoBanco.Name = "txtConceptoBanco"
        Me.txtConceptoBanco.Size = New System.Drawing.Size(356, 20)
        Me.txtConceptoBanco.TabIndex = 59
        '
        'txtColImporteBanco
        '
        Me.txtColImporteBanco.Location = New System.Drawing.Point(485, 32)
        Me.txtColImporteBanco.Name = "txtColImporteBanco"
        Me.txtColImporteBanco.Size = New System.Drawing.Size(18, 20)
        Me.txtColImporteBanco.TabIndex = 59
        Me.txtColImporteBanco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtColConceptoBanco
        '
        Me.txtColConceptoBanco.Location = New System.Drawing.Point(105, 32)
        Me.txtColConceptoBanco.Name = "txtColConceptoBanco"
        Me.txtColConceptoBanco.Size = New System.Drawing.Size(18, 20)
        Me.txtColConceptoBanco.TabIndex = 59
        Me.txtColConceptoBanco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(720, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Referencia 2:"
        '
        'txtFechaBanco
        '
        Me.txtFechaBanco.Enabled = False
        Me.txtFechaBanco.Location = New System.Drawing.Point(27, 32)
        Me.txtFechaBanco.Name = "txtFechaBanco"
        Me.txtFechaBanco.Size = New System.Drawing.Size(72, 20)
        Me.txtFechaBanco.TabIndex = 59
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(601, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Referencia 1:"
        '
        'txtColFechaBanco
        '
        Me.txtColFechaBanco.Location = New System.Drawing.Point(9, 32)
        Me.txtColFechaBanco.Name = "txtColFechaBanco"
        Me.txtColFechaBanco.Size = New System.Drawing.Size(18, 20)
        Me.txtColFechaBanco.TabIndex = 59
        Me.txtColFechaBanco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(482, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Importe"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(105, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Concepto:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Fecha:"
        '
        'lbIdSubCuentaBanco
        '
        Me.lbIdSubCuentaBanco.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdSubCuentaBanco.Location = New System.Drawing.Point(79, 8)
        Me.lbIdSubCuentaBanco.Name = "lbIdSubCuentaBanco"
        Me.lbIdSubCuentaBanco.Size = New System.Drawing.Size(27, 15)
        Me.lbIdSubCuentaBanco.TabIndex = 20
        Me.lbIdSubCuentaBanco.Visible = False
        '
        'btnBuscarCuentaBanco
        '
        Me.btnBuscarCuentaBanco.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarCuentaBanco.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarCuentaBanco.Location = New System.Drawing.Point(462, 26)
        Me.btnBuscarCuentaBanco.Name = "btnBuscarCuentaBanco"
        Me.btnBuscarCuentaBanco.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarCuentaBanco.TabIndex = 25
        Me.btnBuscarCuentaBanco.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Subcuenta"
        '
        'txtDescripcionCuentaBanco
        '
        Me.txtDescripcionCuentaBanco.Enabled = False
        Me.txtDescripcionCuentaBanco.Location = New System.Drawing.Point(93, 26)
        Me.txtDescripcionCuentaBanco.Name = "txtDescripcionCuentaBanco"
        Me.txtDescripcionCuentaBanco.Size = New System.Drawing.Size(371, 20)
        Me.txtDescripcionCuentaBanco.TabIndex = 22
        '
        'txtSubCuentaBanco
        '
        Me.txtSubCuentaBanco.Location = New System.Drawing.Point(9, 26)
        Me.txtSubCuentaBanco.Name = "txtSubCuentaBanco"
        Me.txtSubCuentaBanco.Size = New System.Drawing.Size(83, 20)
        Me.txtSubCuentaBanco.TabIndex = 21
        '
        'tpResumenNomina
        '
        Me.tpResumenNomina.BackColor = System.Drawing.Color.White
        Me.tpResumenNomina.Controls.Add(Me.GroupBox6)
        Me.tpResumenNomina.Controls.Add(Me.GroupBox3)
        Me.tpResumenNomina.Location = New System.Drawing.Point(4, 22)
        Me.tpResumenNomina.Name = "tpResumenNomina"
        Me.tpResumenNomina.Padding = New System.Windows.Forms.Padding(3)
        Me.tpResumenNomina.Size = New System.Drawing.Size(906, 206)
        Me.tpResumenNomina.TabIndex = 2
        Me.tpResumenNomina.Text = "Resumen nomina"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtPlanMensionesNomina)
        Me.GroupBox6.Controls.Add(Me.txtTc1Nomina)
        Me.GroupBox6.Controls.Add(Me.txtSsEmpresaNomina)
        Me.GroupBox6.Controls.Add(Me.txtColPlanpensionesNomina)
        Me.GroupBox6.Controls.Add(Me.txtDevengadoNomina)
        Me.GroupBox6.Controls.Add(Me.txtColTc1Nomina)
        Me.GroupBox6.Controls.Add(Me.txtIrpfNomina)
        Me.GroupBox6.Controls.Add(Me.txtColSegSocialNomina)
        Me.GroupBox6.Controls.Add(Me.txtMesNomina)
        Me.GroupBox6.Controls.Add(Me.txtLiquidoNomina)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.txtColDevengado)
        Me.GroupBox6.Controls.Add(Me.Label13)
        Me.GroupBox6.Controls.Add(Me.txtColIrpfNomina)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.txtTrabajadorNomina)
        Me.GroupBox6.Controls.Add(Me.txtColMesNomina)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.txtColLiquidoNomina)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.txtColTrabajadorNomina)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Location = New System.Drawing.Point(67, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(833, 115)
        Me.GroupBox6.TabIndex = 70
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Columnas"
        '
        'txtPlanMensionesNomina
        '
        Me.txtPlanMensionesNomina.Enabled = False
        Me.txtPlanMensionesNomina.Location = New System.Drawing.Point(743, 78)
        Me.txtPlanMensionesNomina.Name = "txtPlanMensionesNomina"
        Me.txtPlanMensionesNomina.Size = New System.Drawing.Size(75, 20)
        Me.txtPlanMensionesNomina.TabIndex = 59
        Me.txtPlanMensionesNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTc1Nomina
        '
        Me.txtTc1Nomina.Enabled = False
        Me.txtTc1Nomina.Location = New System.Drawing.Point(644, 78)
        Me.txtTc1Nomina.Name = "txtTc1Nomina"
        Me.txtTc1Nomina.Size = New System.Drawing.Size(75, 20)
        Me.txtTc1Nomina.TabIndex = 59
        Me.txtTc1Nomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSsEmpresaNomina
        '
        Me.txtSsEmpresaNomina.Enabled = False
        Me.txtSsEmpresaNomina.Location = New System.Drawing.Point(545, 78)
        Me.txtSsEmpresaNomina.Name = "txtSsEmpresaNomina"
        Me.txtSsEmpresaNomina.Size = New System.Drawing.Size(75, 20)
        Me.txtSsEmpresaNomina.TabIndex = 59
        Me.txtSsEmpresaNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColPlanpensionesNomina
        '
        Me.txtColPlanpensionesNomina.Location = New System.Drawing.Point(725, 78)
        Me.txtColPlanpensionesNomina.Name = "txtColPlanpensionesNomina"
        Me.txtColPlanpensionesNomina.Size = New System.Drawing.Size(18, 20)
        Me.txtColPlanpensionesNomina.TabIndex = 59
        Me.txtColPlanpensionesNomina.Text = "L"
        Me.txtColPlanpensionesNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDevengadoNomina
        '
        Me.txtDevengadoNomina.Enabled = False
        Me.txtDevengadoNomina.Location = New System.Drawing.Point(445, 78)
        Me.txtDevengadoNomina.Name = "txtDevengadoNomina"
        Me.txtDevengadoNomina.Size = New System.Drawing.Size(75, 20)
        Me.txtDevengadoNomina.TabIndex = 59
        Me.txtDevengadoNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColTc1Nomina
        '
        Me.txtColTc1Nomina.Location = New System.Drawing.Point(626, 78)
        Me.txtColTc1Nomina.Name = "txtColTc1Nomina"
        Me.txtColTc1Nomina.Size = New System.Drawing.Size(18, 20)
        Me.txtColTc1Nomina.TabIndex = 59
        Me.txtColTc1Nomina.Text = "H"
        Me.txtColTc1Nomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtIrpfNomina
        '
        Me.txtIrpfNomina.Enabled = False
        Me.txtIrpfNomina.Location = New System.Drawing.Point(346, 78)
        Me.txtIrpfNomina.Name = "txtIrpfNomina"
        Me.txtIrpfNomina.Size = New System.Drawing.Size(75, 20)
        Me.txtIrpfNomina.TabIndex = 59
        Me.txtIrpfNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColSegSocialNomina
        '
        Me.txtColSegSocialNomina.Location = New System.Drawing.Point(527, 78)
        Me.txtColSegSocialNomina.Name = "txtColSegSocialNomina"
        Me.txtColSegSocialNomina.Size = New System.Drawing.Size(18, 20)
        Me.txtColSegSocialNomina.TabIndex = 59
        Me.txtColSegSocialNomina.Text = "Q"
        Me.txtColSegSocialNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMesNomina
        '
        Me.txtMesNomina.Enabled = False
        Me.txtMesNomina.Location = New System.Drawing.Point(623, 32)
        Me.txtMesNomina.Name = "txtMesNomina"
        Me.txtMesNomina.Size = New System.Drawing.Size(75, 20)
        Me.txtMesNomina.TabIndex = 59
        Me.txtMesNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtLiquidoNomina
        '
        Me.txtLiquidoNomina.Enabled = False
        Me.txtLiquidoNomina.Location = New System.Drawing.Point(247, 78)
        Me.txtLiquidoNomina.Name = "txtLiquidoNomina"
        Me.txtLiquidoNomina.Size = New System.Drawing.Size(75, 20)
        Me.txtLiquidoNomina.TabIndex = 59
        Me.txtLiquidoNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(728, 62)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(79, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Plan pensiones"
        '
        'txtColDevengado
        '
        Me.txtColDevengado.Location = New System.Drawing.Point(427, 78)
        Me.txtColDevengado.Name = "txtColDevengado"
        Me.txtColDevengado.Size = New System.Drawing.Size(18, 20)
        Me.txtColDevengado.TabIndex = 59
        Me.txtColDevengado.Text = "F"
        Me.txtColDevengado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(629, 62)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(27, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "TC1"
        '
        'txtColIrpfNomina
        '
        Me.txtColIrpfNomina.Location = New System.Drawing.Point(328, 78)
        Me.txtColIrpfNomina.Name = "txtColIrpfNomina"
        Me.txtColIrpfNomina.Size = New System.Drawing.Size(18, 20)
        Me.txtColIrpfNomina.TabIndex = 59
        Me.txtColIrpfNomina.Text = "J"
        Me.txtColIrpfNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(530, 62)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "S.S. Empresa"
        '
        'txtTrabajadorNomina
        '
        Me.txtTrabajadorNomina.Enabled = False
        Me.txtTrabajadorNomina.Location = New System.Drawing.Point(27, 32)
        Me.txtTrabajadorNomina.Name = "txtTrabajadorNomina"
        Me.txtTrabajadorNomina.Size = New System.Drawing.Size(571, 20)
        Me.txtTrabajadorNomina.TabIndex = 59
        '
        'txtColMesNomina
        '
        Me.txtColMesNomina.Location = New System.Drawing.Point(605, 32)
        Me.txtColMesNomina.Name = "txtColMesNomina"
        Me.txtColMesNomina.Size = New System.Drawing.Size(18, 20)
        Me.txtColMesNomina.TabIndex = 59
        Me.txtColMesNomina.Text = "A"
        Me.txtColMesNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(430, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Devengado:"
        '
        'txtColLiquidoNomina
        '
        Me.txtColLiquidoNomina.Location = New System.Drawing.Point(229, 78)
        Me.txtColLiquidoNomina.Name = "txtColLiquidoNomina"
        Me.txtColLiquidoNomina.Size = New System.Drawing.Size(18, 20)
        Me.txtColLiquidoNomina.TabIndex = 59
        Me.txtColLiquidoNomina.Text = "O"
        Me.txtColLiquidoNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(331, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "IRPF"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(609, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Mes:"
        '
        'txtColTrabajadorNomina
        '
        Me.txtColTrabajadorNomina.Location = New System.Drawing.Point(9, 32)
        Me.txtColTrabajadorNomina.Name = "txtColTrabajadorNomina"
        Me.txtColTrabajadorNomina.Size = New System.Drawing.Size(18, 20)
        Me.txtColTrabajadorNomina.TabIndex = 59
        Me.txtColTrabajadorNomina.Text = "B"
        Me.txtColTrabajadorNomina.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(233, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Liquido:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Trabajador:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtFilaNomina)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(55, 60)
        Me.GroupBox3.TabIndex = 69
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Fila Tit."
        '
        'txtFilaNomina
        '
        Me.txtFilaNomina.Location = New System.Drawing.Point(12, 32)
        Me.txtFilaNomina.Name = "txtFilaNomina"
        Me.txtFilaNomina.Size = New System.Drawing.Size(28, 20)
        Me.txtFilaNomina.TabIndex = 59
        Me.txtFilaNomina.Text = "6"
        '
        'frmImportarDiario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(919, 240)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.tabDiario)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmImportarDiario"
        Me.Text = "frmImportarDiario"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.tabDiario.ResumeLayout(False)
        Me.tpAsientos.ResumeLayout(False)
        Me.tpAsientos.PerformLayout()
        Me.tpTesoreria.ResumeLayout(False)
        Me.tpTesoreria.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tpResumenNomina.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilaAsientos As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDebeAsiento As System.Windows.Forms.TextBox
    Friend WithEvents txtHaberAsiento As System.Windows.Forms.TextBox
    Friend WithEvents txtConceptoAsiento As System.Windows.Forms.TextBox
    Friend WithEvents txtSubcuentaAsiento As System.Windows.Forms.TextBox
    Friend WithEvents txtColDebeAsiento As System.Windows.Forms.TextBox
    Friend WithEvents txtColHaberAsiento As System.Windows.Forms.TextBox
    Friend WithEvents txtColConceptoAsiento As System.Windows.Forms.TextBox
    Friend WithEvents txtColSubCuentaAsiento As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaAsiento As System.Windows.Forms.TextBox
    Friend WithEvents txtColFechaAsiento As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents lbPersonalizado As System.Windows.Forms.Label
    Friend WithEvents tabDiario As System.Windows.Forms.TabControl
    Friend WithEvents tpAsientos As System.Windows.Forms.TabPage
    Friend WithEvents tpTesoreria As System.Windows.Forms.TabPage
    Friend WithEvents lbIdSubCuentaBanco As System.Windows.Forms.Label
    Friend WithEvents btnBuscarCuentaBanco As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDescripcionCuentaBanco As System.Windows.Forms.TextBox
    Friend WithEvents txtSubCuentaBanco As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilaBanco As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtReferenciaBanco2 As System.Windows.Forms.TextBox
    Friend WithEvents txtReferenciaBanco1 As System.Windows.Forms.TextBox
    Friend WithEvents txtImporteBanco As System.Windows.Forms.TextBox
    Friend WithEvents txtColReferenciaBanco2 As System.Windows.Forms.TextBox
    Friend WithEvents txtColReferenciaBanco1 As System.Windows.Forms.TextBox
    Friend WithEvents txtConceptoBanco As System.Windows.Forms.TextBox
    Friend WithEvents txtColImporteBanco As System.Windows.Forms.TextBox
    Friend WithEvents txtColConceptoBanco As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFechaBanco As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtColFechaBanco As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbApertura As System.Windows.Forms.CheckBox
    Friend WithEvents tpResumenNomina As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilaNomina As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPlanMensionesNomina As System.Windows.Forms.TextBox
    Friend WithEvents txtTc1Nomina As System.Windows.Forms.TextBox
    Friend WithEvents txtSsEmpresaNomina As System.Windows.Forms.TextBox
    Friend WithEvents txtColPlanpensionesNomina As System.Windows.Forms.TextBox
    Friend WithEvents txtDevengadoNomina As System.Windows.Forms.TextBox
    Friend WithEvents txtColTc1Nomina As System.Windows.Forms.TextBox
    Friend WithEvents txtIrpfNomina As System.Windows.Forms.TextBox
    Friend WithEvents txtColSegSocialNomina As System.Windows.Forms.TextBox
    Friend WithEvents txtLiquidoNomina As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtColDevengado As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtColIrpfNomina As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTrabajadorNomina As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtColLiquidoNomina As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtColTrabajadorNomina As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtMesNomina As System.Windows.Forms.TextBox
    Friend WithEvents txtColMesNomina As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
