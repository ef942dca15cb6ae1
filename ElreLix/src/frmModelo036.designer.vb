<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmModelo036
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmModelo036))
        Me.lbEmpresa = New System.Windows.Forms.Label()
        Me.lbAviso = New System.Windows.Forms.Label()
        Me.gbDeclaracion = New System.Windows.Forms.GroupBox()
        Me.lbTipo = New System.Windows.Forms.Label()
        Me.cbTipo = New System.Windows.Forms.ComboBox()
        Me.lbEfectos = New System.Windows.Forms.Label()
        Me.dtpEfectos = New System.Windows.Forms.DateTimePicker()
        Me.lbLugar = New System.Windows.Forms.Label()
        Me.txtLugar = New System.Windows.Forms.TextBox()
        Me.lbFirma = New System.Windows.Forms.Label()
        Me.dtpFirma = New System.Windows.Forms.DateTimePicker()
        Me.lbCausaBaja = New System.Windows.Forms.Label()
        Me.txtCausaBaja = New System.Windows.Forms.TextBox()
        Me.chkAvisos = New System.Windows.Forms.CheckBox()
        Me.gbModificacion = New System.Windows.Forms.GroupBox()
        Me.clbModificacion = New System.Windows.Forms.CheckedListBox()
        Me.gbRetenciones = New System.Windows.Forms.GroupBox()
        Me.chk700 = New System.Windows.Forms.CheckBox()
        Me.chk701 = New System.Windows.Forms.CheckBox()
        Me.chk702 = New System.Windows.Forms.CheckBox()
        Me.gbIva = New System.Windows.Forms.GroupBox()
        Me.lbInicioIva = New System.Windows.Forms.Label()
        Me.cbInicioIva = New System.Windows.Forms.ComboBox()
        Me.chkSinIva = New System.Windows.Forms.CheckBox()
        Me.chkCaja = New System.Windows.Forms.CheckBox()
        Me.chkRoi = New System.Windows.Forms.CheckBox()
        Me.chkRedeme = New System.Windows.Forms.CheckBox()
        Me.lbRegimen = New System.Windows.Forms.Label()
        Me.gbIrpf = New System.Windows.Forms.GroupBox()
        Me.lbMetodo = New System.Windows.Forms.Label()
        Me.cbMetodoIrpf = New System.Windows.Forms.ComboBox()
        Me.chkPagos = New System.Windows.Forms.CheckBox()
        Me.gbSociedad = New System.Windows.Forms.GroupBox()
        Me.lbConstitucion = New System.Windows.Forms.Label()
        Me.dtpConstitucion = New System.Windows.Forms.DateTimePicker()
        Me.lbFormaJuridica = New System.Windows.Forms.Label()
        Me.txtFormaJuridica = New System.Windows.Forms.TextBox()
        Me.chkIS = New System.Windows.Forms.CheckBox()
        Me.lbCierre = New System.Windows.Forms.Label()
        Me.txtCierre = New System.Windows.Forms.TextBox()
        Me.chkSocios = New System.Windows.Forms.CheckBox()
        Me.gbRepresentantes = New System.Windows.Forms.GroupBox()
        Me.chkRepresentantes = New System.Windows.Forms.CheckBox()
        Me.lbCausaRep = New System.Windows.Forms.Label()
        Me.cbCausaRepresentacion = New System.Windows.Forms.ComboBox()
        Me.lbTipoRep = New System.Windows.Forms.Label()
        Me.cbTipoRepresentacion = New System.Windows.Forms.ComboBox()
        Me.lbTituloRep = New System.Windows.Forms.Label()
        Me.cbTituloRepresentacion = New System.Windows.Forms.ComboBox()
        Me.btnGenerar = New System.Windows.Forms.Button()
        Me.btnGenerarAbrir = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.gbDeclaracion.SuspendLayout()
        Me.gbModificacion.SuspendLayout()
        Me.gbRetenciones.SuspendLayout()
        Me.gbIva.SuspendLayout()
        Me.gbIrpf.SuspendLayout()
        Me.gbSociedad.SuspendLayout()
        Me.gbRepresentantes.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbEmpresa
        '
        Me.lbEmpresa.AutoSize = True
        Me.lbEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbEmpresa.Location = New System.Drawing.Point(14, 10)
        Me.lbEmpresa.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbEmpresa.Name = "lbEmpresa"
        Me.lbEmpresa.Size = New System.Drawing.Size(55, 13)
        Me.lbEmpresa.TabIndex = 0
        Me.lbEmpresa.Text = "Empresa"
        '
        'lbAviso
        '
        Me.lbAviso.ForeColor = System.Drawing.Color.DimGray
        Me.lbAviso.Location = New System.Drawing.Point(14, 35)
        Me.lbAviso.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbAviso.Name = "lbAviso"
        Me.lbAviso.Size = New System.Drawing.Size(905, 35)
        Me.lbAviso.TabIndex = 1
        Me.lbAviso.Text = resources.GetString("lbAviso.Text")
        '
        'gbDeclaracion
        '
        Me.gbDeclaracion.Controls.Add(Me.lbTipo)
        Me.gbDeclaracion.Controls.Add(Me.cbTipo)
        Me.gbDeclaracion.Controls.Add(Me.lbEfectos)
        Me.gbDeclaracion.Controls.Add(Me.dtpEfectos)
        Me.gbDeclaracion.Controls.Add(Me.lbLugar)
        Me.gbDeclaracion.Controls.Add(Me.txtLugar)
        Me.gbDeclaracion.Controls.Add(Me.lbFirma)
        Me.gbDeclaracion.Controls.Add(Me.dtpFirma)
        Me.gbDeclaracion.Controls.Add(Me.lbCausaBaja)
        Me.gbDeclaracion.Controls.Add(Me.txtCausaBaja)
        Me.gbDeclaracion.Controls.Add(Me.chkAvisos)
        Me.gbDeclaracion.Location = New System.Drawing.Point(14, 76)
        Me.gbDeclaracion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbDeclaracion.Name = "gbDeclaracion"
        Me.gbDeclaracion.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbDeclaracion.Size = New System.Drawing.Size(443, 231)
        Me.gbDeclaracion.TabIndex = 2
        Me.gbDeclaracion.TabStop = False
        Me.gbDeclaracion.Text = "Declaración"
        '
        'lbTipo
        '
        Me.lbTipo.AutoSize = True
        Me.lbTipo.Location = New System.Drawing.Point(12, 29)
        Me.lbTipo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.Size = New System.Drawing.Size(39, 15)
        Me.lbTipo.TabIndex = 0
        Me.lbTipo.Text = "Causa"
        '
        'cbTipo
        '
        Me.cbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipo.FormattingEnabled = True
        Me.cbTipo.Items.AddRange(New Object() {"Alta en el censo [111]", "Modificación de datos", "Baja en el censo [150]"})
        Me.cbTipo.Location = New System.Drawing.Point(175, 25)
        Me.cbTipo.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbTipo.Name = "cbTipo"
        Me.cbTipo.Size = New System.Drawing.Size(256, 23)
        Me.cbTipo.TabIndex = 1
        '
        'lbEfectos
        '
        Me.lbEfectos.AutoSize = True
        Me.lbEfectos.Location = New System.Drawing.Point(12, 61)
        Me.lbEfectos.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbEfectos.Name = "lbEfectos"
        Me.lbEfectos.Size = New System.Drawing.Size(95, 15)
        Me.lbEfectos.TabIndex = 2
        Me.lbEfectos.Text = "Fecha de efectos"
        '
        'dtpEfectos
        '
        Me.dtpEfectos.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEfectos.Location = New System.Drawing.Point(175, 58)
        Me.dtpEfectos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.dtpEfectos.Name = "dtpEfectos"
        Me.dtpEfectos.Size = New System.Drawing.Size(128, 23)
        Me.dtpEfectos.TabIndex = 3
        '
        'lbLugar
        '
        Me.lbLugar.AutoSize = True
        Me.lbLugar.Location = New System.Drawing.Point(12, 93)
        Me.lbLugar.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbLugar.Name = "lbLugar"
        Me.lbLugar.Size = New System.Drawing.Size(84, 15)
        Me.lbLugar.TabIndex = 4
        Me.lbLugar.Text = "Lugar de firma"
        '
        'txtLugar
        '
        Me.txtLugar.Location = New System.Drawing.Point(175, 90)
        Me.txtLugar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtLugar.Name = "txtLugar"
        Me.txtLugar.Size = New System.Drawing.Size(256, 23)
        Me.txtLugar.TabIndex = 5
        '
        'lbFirma
        '
        Me.lbFirma.AutoSize = True
        Me.lbFirma.Location = New System.Drawing.Point(12, 126)
        Me.lbFirma.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbFirma.Name = "lbFirma"
        Me.lbFirma.Size = New System.Drawing.Size(85, 15)
        Me.lbFirma.TabIndex = 6
        Me.lbFirma.Text = "Fecha de firma"
        '
        'dtpFirma
        '
        Me.dtpFirma.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFirma.Location = New System.Drawing.Point(175, 122)
        Me.dtpFirma.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.dtpFirma.Name = "dtpFirma"
        Me.dtpFirma.Size = New System.Drawing.Size(128, 23)
        Me.dtpFirma.TabIndex = 7
        '
        'lbCausaBaja
        '
        Me.lbCausaBaja.AutoSize = True
        Me.lbCausaBaja.Location = New System.Drawing.Point(12, 158)
        Me.lbCausaBaja.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbCausaBaja.Name = "lbCausaBaja"
        Me.lbCausaBaja.Size = New System.Drawing.Size(121, 15)
        Me.lbCausaBaja.TabIndex = 8
        Me.lbCausaBaja.Text = "Causa de la baja [151]"
        '
        'txtCausaBaja
        '
        Me.txtCausaBaja.Location = New System.Drawing.Point(175, 155)
        Me.txtCausaBaja.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCausaBaja.Name = "txtCausaBaja"
        Me.txtCausaBaja.Size = New System.Drawing.Size(69, 23)
        Me.txtCausaBaja.TabIndex = 9
        '
        'chkAvisos
        '
        Me.chkAvisos.AutoSize = True
        Me.chkAvisos.Location = New System.Drawing.Point(12, 192)
        Me.chkAvisos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkAvisos.Name = "chkAvisos"
        Me.chkAvisos.Size = New System.Drawing.Size(315, 19)
        Me.chkAvisos.TabIndex = 10
        Me.chkAvisos.Text = "Comunicar email y móvil para recibir avisos de la AEAT"
        Me.chkAvisos.UseVisualStyleBackColor = True
        '
        'gbModificacion
        '
        Me.gbModificacion.Controls.Add(Me.clbModificacion)
        Me.gbModificacion.Location = New System.Drawing.Point(14, 314)
        Me.gbModificacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbModificacion.Name = "gbModificacion"
        Me.gbModificacion.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbModificacion.Size = New System.Drawing.Size(443, 219)
        Me.gbModificacion.TabIndex = 3
        Me.gbModificacion.TabStop = False
        Me.gbModificacion.Text = "Datos que se modifican"
        '
        'clbModificacion
        '
        Me.clbModificacion.CheckOnClick = True
        Me.clbModificacion.FormattingEnabled = True
        Me.clbModificacion.Items.AddRange(New Object() {"122 Domicilio fiscal", "123 Domicilio social / gestión administrativa", "124 Domicilio de notificaciones", "125 Otros datos identificativos", "126 Representantes", "127 Actividades y locales", "129 Devolución mensual (REDEME)", "130 Operadores intracomunitarios (ROI)", "131 IVA", "132 IRPF", "133 Impuesto sobre Sociedades", "136 Retenciones e ingresos a cuenta", "139 Socios, miembros o partícipes", "142 Teléfono y email para avisos"})
        Me.clbModificacion.Location = New System.Drawing.Point(12, 23)
        Me.clbModificacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.clbModificacion.Name = "clbModificacion"
        Me.clbModificacion.Size = New System.Drawing.Size(419, 166)
        Me.clbModificacion.TabIndex = 0
        '
        'gbRetenciones
        '
        Me.gbRetenciones.Controls.Add(Me.chk700)
        Me.gbRetenciones.Controls.Add(Me.chk701)
        Me.gbRetenciones.Controls.Add(Me.chk702)
        Me.gbRetenciones.Location = New System.Drawing.Point(14, 540)
        Me.gbRetenciones.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbRetenciones.Name = "gbRetenciones"
        Me.gbRetenciones.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbRetenciones.Size = New System.Drawing.Size(443, 115)
        Me.gbRetenciones.TabIndex = 4
        Me.gbRetenciones.TabStop = False
        Me.gbRetenciones.Text = "Retenciones e ingresos a cuenta (página 7)"
        '
        'chk700
        '
        Me.chk700.AutoSize = True
        Me.chk700.Location = New System.Drawing.Point(12, 25)
        Me.chk700.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chk700.Name = "chk700"
        Me.chk700.Size = New System.Drawing.Size(216, 19)
        Me.chk700.TabIndex = 0
        Me.chk700.Text = "Rendimientos del trabajo (111) [700]"
        Me.chk700.UseVisualStyleBackColor = True
        '
        'chk701
        '
        Me.chk701.AutoSize = True
        Me.chk701.Location = New System.Drawing.Point(12, 53)
        Me.chk701.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chk701.Name = "chk701"
        Me.chk701.Size = New System.Drawing.Size(280, 19)
        Me.chk701.TabIndex = 1
        Me.chk701.Text = "Actividades profesionales, agrícolas... (111) [701]"
        Me.chk701.UseVisualStyleBackColor = True
        '
        'chk702
        '
        Me.chk702.AutoSize = True
        Me.chk702.Location = New System.Drawing.Point(12, 81)
        Me.chk702.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chk702.Name = "chk702"
        Me.chk702.Size = New System.Drawing.Size(284, 19)
        Me.chk702.TabIndex = 2
        Me.chk702.Text = "Arrendamiento de inmuebles urbanos (115) [702]"
        Me.chk702.UseVisualStyleBackColor = True
        '
        'gbIva
        '
        Me.gbIva.Controls.Add(Me.lbInicioIva)
        Me.gbIva.Controls.Add(Me.cbInicioIva)
        Me.gbIva.Controls.Add(Me.chkSinIva)
        Me.gbIva.Controls.Add(Me.chkCaja)
        Me.gbIva.Controls.Add(Me.chkRoi)
        Me.gbIva.Controls.Add(Me.chkRedeme)
        Me.gbIva.Controls.Add(Me.lbRegimen)
        Me.gbIva.Location = New System.Drawing.Point(471, 76)
        Me.gbIva.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbIva.Name = "gbIva"
        Me.gbIva.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbIva.Size = New System.Drawing.Size(448, 225)
        Me.gbIva.TabIndex = 5
        Me.gbIva.TabStop = False
        Me.gbIva.Text = "IVA (página 5)"
        '
        'lbInicioIva
        '
        Me.lbInicioIva.AutoSize = True
        Me.lbInicioIva.Location = New System.Drawing.Point(12, 25)
        Me.lbInicioIva.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbInicioIva.Name = "lbInicioIva"
        Me.lbInicioIva.Size = New System.Drawing.Size(115, 15)
        Me.lbInicioIva.TabIndex = 0
        Me.lbInicioIva.Text = "Inicio de la actividad"
        '
        'cbInicioIva
        '
        Me.cbInicioIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbInicioIva.FormattingEnabled = True
        Me.cbInicioIva.Items.AddRange(New Object() {"[502] Empieza a vender/prestar servicios a la vez o antes que a comprar", "[504] Compra bienes o servicios antes de empezar a vender"})
        Me.cbInicioIva.Location = New System.Drawing.Point(12, 46)
        Me.cbInicioIva.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbInicioIva.Name = "cbInicioIva"
        Me.cbInicioIva.Size = New System.Drawing.Size(424, 23)
        Me.cbInicioIva.TabIndex = 1
        '
        'chkSinIva
        '
        Me.chkSinIva.AutoSize = True
        Me.chkSinIva.Location = New System.Drawing.Point(12, 81)
        Me.chkSinIva.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkSinIva.Name = "chkSinIva"
        Me.chkSinIva.Size = New System.Drawing.Size(316, 19)
        Me.chkSinIva.TabIndex = 2
        Me.chkSinIva.Text = "Solo operaciones exentas sin declaraciones de IVA [501]"
        Me.chkSinIva.UseVisualStyleBackColor = True
        '
        'chkCaja
        '
        Me.chkCaja.AutoSize = True
        Me.chkCaja.Location = New System.Drawing.Point(12, 108)
        Me.chkCaja.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkCaja.Name = "chkCaja"
        Me.chkCaja.Size = New System.Drawing.Size(246, 19)
        Me.chkCaja.TabIndex = 3
        Me.chkCaja.Text = "Régimen especial del criterio de caja [517]"
        Me.chkCaja.UseVisualStyleBackColor = True
        '
        'chkRoi
        '
        Me.chkRoi.AutoSize = True
        Me.chkRoi.Location = New System.Drawing.Point(12, 136)
        Me.chkRoi.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkRoi.Name = "chkRoi"
        Me.chkRoi.Size = New System.Drawing.Size(352, 19)
        Me.chkRoi.TabIndex = 4
        Me.chkRoi.Text = "Alta en el registro de operadores intracomunitarios (ROI) [582]"
        Me.chkRoi.UseVisualStyleBackColor = True
        '
        'chkRedeme
        '
        Me.chkRedeme.AutoSize = True
        Me.chkRedeme.Location = New System.Drawing.Point(12, 164)
        Me.chkRedeme.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkRedeme.Name = "chkRedeme"
        Me.chkRedeme.Size = New System.Drawing.Size(328, 19)
        Me.chkRedeme.TabIndex = 5
        Me.chkRedeme.Text = "Alta en el registro de devolución mensual (REDEME) [579]"
        Me.chkRedeme.UseVisualStyleBackColor = True
        '
        'lbRegimen
        '
        Me.lbRegimen.AutoSize = True
        Me.lbRegimen.ForeColor = System.Drawing.Color.DimGray
        Me.lbRegimen.Location = New System.Drawing.Point(12, 196)
        Me.lbRegimen.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbRegimen.Name = "lbRegimen"
        Me.lbRegimen.Size = New System.Drawing.Size(402, 15)
        Me.lbRegimen.TabIndex = 6
        Me.lbRegimen.Text = "El régimen (general, recargo, bienes usados, REAGP) sale de cada actividad."
        '
        'gbIrpf
        '
        Me.gbIrpf.Controls.Add(Me.lbMetodo)
        Me.gbIrpf.Controls.Add(Me.cbMetodoIrpf)
        Me.gbIrpf.Controls.Add(Me.chkPagos)
        Me.gbIrpf.Location = New System.Drawing.Point(471, 308)
        Me.gbIrpf.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbIrpf.Name = "gbIrpf"
        Me.gbIrpf.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbIrpf.Size = New System.Drawing.Size(448, 92)
        Me.gbIrpf.TabIndex = 6
        Me.gbIrpf.TabStop = False
        Me.gbIrpf.Text = "IRPF (página 6)"
        '
        'lbMetodo
        '
        Me.lbMetodo.AutoSize = True
        Me.lbMetodo.Location = New System.Drawing.Point(12, 28)
        Me.lbMetodo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbMetodo.Name = "lbMetodo"
        Me.lbMetodo.Size = New System.Drawing.Size(49, 15)
        Me.lbMetodo.TabIndex = 0
        Me.lbMetodo.Text = "Método"
        '
        'cbMetodoIrpf
        '
        Me.cbMetodoIrpf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMetodoIrpf.FormattingEnabled = True
        Me.cbMetodoIrpf.Items.AddRange(New Object() {"Estimación directa simplificada [609]", "Estimación directa normal [608]", "Estimación objetiva (módulos) [604]"})
        Me.cbMetodoIrpf.Location = New System.Drawing.Point(140, 23)
        Me.cbMetodoIrpf.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbMetodoIrpf.Name = "cbMetodoIrpf"
        Me.cbMetodoIrpf.Size = New System.Drawing.Size(296, 23)
        Me.cbMetodoIrpf.TabIndex = 1
        '
        'chkPagos
        '
        Me.chkPagos.AutoSize = True
        Me.chkPagos.Location = New System.Drawing.Point(12, 58)
        Me.chkPagos.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkPagos.Name = "chkPagos"
        Me.chkPagos.Size = New System.Drawing.Size(271, 19)
        Me.chkPagos.TabIndex = 2
        Me.chkPagos.Text = "Obligado a pagos fraccionados (130/131) [600]"
        Me.chkPagos.UseVisualStyleBackColor = True
        '
        'gbSociedad
        '
        Me.gbSociedad.Controls.Add(Me.lbConstitucion)
        Me.gbSociedad.Controls.Add(Me.dtpConstitucion)
        Me.gbSociedad.Controls.Add(Me.lbFormaJuridica)
        Me.gbSociedad.Controls.Add(Me.txtFormaJuridica)
        Me.gbSociedad.Controls.Add(Me.chkIS)
        Me.gbSociedad.Controls.Add(Me.lbCierre)
        Me.gbSociedad.Controls.Add(Me.txtCierre)
        Me.gbSociedad.Controls.Add(Me.chkSocios)
        Me.gbSociedad.Location = New System.Drawing.Point(471, 407)
        Me.gbSociedad.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbSociedad.Name = "gbSociedad"
        Me.gbSociedad.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbSociedad.Size = New System.Drawing.Size(448, 185)
        Me.gbSociedad.TabIndex = 7
        Me.gbSociedad.TabStop = False
        Me.gbSociedad.Text = "Sociedad o entidad (páginas 2B, 6 y 8)"
        '
        'lbConstitucion
        '
        Me.lbConstitucion.AutoSize = True
        Me.lbConstitucion.Location = New System.Drawing.Point(12, 28)
        Me.lbConstitucion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbConstitucion.Name = "lbConstitucion"
        Me.lbConstitucion.Size = New System.Drawing.Size(147, 15)
        Me.lbConstitucion.TabIndex = 0
        Me.lbConstitucion.Text = "Fecha de constitución [B9]"
        '
        'dtpConstitucion
        '
        Me.dtpConstitucion.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpConstitucion.Location = New System.Drawing.Point(268, 23)
        Me.dtpConstitucion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.dtpConstitucion.Name = "dtpConstitucion"
        Me.dtpConstitucion.ShowCheckBox = True
        Me.dtpConstitucion.Size = New System.Drawing.Size(128, 23)
        Me.dtpConstitucion.TabIndex = 1
        '
        'lbFormaJuridica
        '
        Me.lbFormaJuridica.AutoSize = True
        Me.lbFormaJuridica.Location = New System.Drawing.Point(12, 60)
        Me.lbFormaJuridica.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbFormaJuridica.Name = "lbFormaJuridica"
        Me.lbFormaJuridica.Size = New System.Drawing.Size(227, 15)
        Me.lbFormaJuridica.TabIndex = 2
        Me.lbFormaJuridica.Text = "Forma jurídica / clase de entidad [69]/[71]"
        '
        'txtFormaJuridica
        '
        Me.txtFormaJuridica.Location = New System.Drawing.Point(268, 55)
        Me.txtFormaJuridica.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtFormaJuridica.Name = "txtFormaJuridica"
        Me.txtFormaJuridica.Size = New System.Drawing.Size(69, 23)
        Me.txtFormaJuridica.TabIndex = 3
        '
        'chkIS
        '
        Me.chkIS.AutoSize = True
        Me.chkIS.Location = New System.Drawing.Point(12, 90)
        Me.chkIS.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkIS.Name = "chkIS"
        Me.chkIS.Size = New System.Drawing.Size(317, 19)
        Me.chkIS.TabIndex = 4
        Me.chkIS.Text = "Obligado a declarar el Impuesto sobre Sociedades [620]"
        Me.chkIS.UseVisualStyleBackColor = True
        '
        'lbCierre
        '
        Me.lbCierre.AutoSize = True
        Me.lbCierre.Location = New System.Drawing.Point(12, 122)
        Me.lbCierre.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbCierre.Name = "lbCierre"
        Me.lbCierre.Size = New System.Drawing.Size(185, 15)
        Me.lbCierre.TabIndex = 5
        Me.lbCierre.Text = "Cierre del ejercicio [640] (dd/mm)"
        '
        'txtCierre
        '
        Me.txtCierre.Location = New System.Drawing.Point(268, 118)
        Me.txtCierre.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.txtCierre.Name = "txtCierre"
        Me.txtCierre.Size = New System.Drawing.Size(69, 23)
        Me.txtCierre.TabIndex = 6
        Me.txtCierre.Text = "31/12"
        '
        'chkSocios
        '
        Me.chkSocios.AutoSize = True
        Me.chkSocios.Location = New System.Drawing.Point(12, 152)
        Me.chkSocios.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkSocios.Name = "chkSocios"
        Me.chkSocios.Size = New System.Drawing.Size(275, 19)
        Me.chkSocios.TabIndex = 7
        Me.chkSocios.Text = "Incluir socios o comuneros con su % (página 8)"
        Me.chkSocios.UseVisualStyleBackColor = True
        '
        'gbRepresentantes
        '
        Me.gbRepresentantes.Controls.Add(Me.chkRepresentantes)
        Me.gbRepresentantes.Controls.Add(Me.lbCausaRep)
        Me.gbRepresentantes.Controls.Add(Me.cbCausaRepresentacion)
        Me.gbRepresentantes.Controls.Add(Me.lbTipoRep)
        Me.gbRepresentantes.Controls.Add(Me.cbTipoRepresentacion)
        Me.gbRepresentantes.Controls.Add(Me.lbTituloRep)
        Me.gbRepresentantes.Controls.Add(Me.cbTituloRepresentacion)
        Me.gbRepresentantes.Location = New System.Drawing.Point(14, 662)
        Me.gbRepresentantes.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbRepresentantes.Name = "gbRepresentantes"
        Me.gbRepresentantes.Padding = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.gbRepresentantes.Size = New System.Drawing.Size(905, 156)
        Me.gbRepresentantes.TabIndex = 8
        Me.gbRepresentantes.TabStop = False
        Me.gbRepresentantes.Text = "Representantes (página 3)"
        '
        'chkRepresentantes
        '
        Me.chkRepresentantes.AutoSize = True
        Me.chkRepresentantes.Location = New System.Drawing.Point(12, 23)
        Me.chkRepresentantes.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.chkRepresentantes.Name = "chkRepresentantes"
        Me.chkRepresentantes.Size = New System.Drawing.Size(270, 19)
        Me.chkRepresentantes.TabIndex = 0
        Me.chkRepresentantes.Text = "Incluir los representantes de la ficha (página 3)"
        Me.chkRepresentantes.UseVisualStyleBackColor = True
        '
        'lbCausaRep
        '
        Me.lbCausaRep.AutoSize = True
        Me.lbCausaRep.Location = New System.Drawing.Point(12, 58)
        Me.lbCausaRep.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbCausaRep.Name = "lbCausaRep"
        Me.lbCausaRep.Size = New System.Drawing.Size(148, 15)
        Me.lbCausaRep.TabIndex = 1
        Me.lbCausaRep.Text = "Causa de la representación"
        '
        'cbCausaRepresentacion
        '
        Me.cbCausaRepresentacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCausaRepresentacion.FormattingEnabled = True
        Me.cbCausaRepresentacion.Items.AddRange(New Object() {"Legal [330] - 02 persona jurídica residente", "Voluntaria [332]"})
        Me.cbCausaRepresentacion.Location = New System.Drawing.Point(257, 53)
        Me.cbCausaRepresentacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbCausaRepresentacion.Name = "cbCausaRepresentacion"
        Me.cbCausaRepresentacion.Size = New System.Drawing.Size(396, 23)
        Me.cbCausaRepresentacion.TabIndex = 2
        '
        'lbTipoRep
        '
        Me.lbTipoRep.AutoSize = True
        Me.lbTipoRep.Location = New System.Drawing.Point(12, 90)
        Me.lbTipoRep.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbTipoRep.Name = "lbTipoRep"
        Me.lbTipoRep.Size = New System.Drawing.Size(157, 15)
        Me.lbTipoRep.TabIndex = 3
        Me.lbTipoRep.Text = "Tipo de representación [333]"
        '
        'cbTipoRepresentacion
        '
        Me.cbTipoRepresentacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoRepresentacion.FormattingEnabled = True
        Me.cbTipoRepresentacion.Items.AddRange(New Object() {"08 Individual", "09 Mancomunada", "10 Solidaria"})
        Me.cbTipoRepresentacion.Location = New System.Drawing.Point(257, 85)
        Me.cbTipoRepresentacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbTipoRepresentacion.Name = "cbTipoRepresentacion"
        Me.cbTipoRepresentacion.Size = New System.Drawing.Size(396, 23)
        Me.cbTipoRepresentacion.TabIndex = 4
        '
        'lbTituloRep
        '
        Me.lbTituloRep.AutoSize = True
        Me.lbTituloRep.Location = New System.Drawing.Point(12, 122)
        Me.lbTituloRep.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbTituloRep.Name = "lbTituloRep"
        Me.lbTituloRep.Size = New System.Drawing.Size(176, 15)
        Me.lbTituloRep.TabIndex = 5
        Me.lbTituloRep.Text = "Título de la representación [334]"
        '
        'cbTituloRepresentacion
        '
        Me.cbTituloRepresentacion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTituloRepresentacion.FormattingEnabled = True
        Me.cbTituloRepresentacion.Items.AddRange(New Object() {"11 Documento público", "12 Documento privado con firma legitimada", "13 Documento privado sin firma legitimada", "14 Comparecencia ante el órgano administrativo", "15 Documento normalizado de la AEAT", "16 Otros"})
        Me.cbTituloRepresentacion.Location = New System.Drawing.Point(257, 118)
        Me.cbTituloRepresentacion.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.cbTituloRepresentacion.Name = "cbTituloRepresentacion"
        Me.cbTituloRepresentacion.Size = New System.Drawing.Size(396, 23)
        Me.cbTituloRepresentacion.TabIndex = 6
        '
        'btnGenerar
        '
        Me.btnGenerar.Location = New System.Drawing.Point(14, 831)
        Me.btnGenerar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnGenerar.Name = "btnGenerar"
        Me.btnGenerar.Size = New System.Drawing.Size(152, 32)
        Me.btnGenerar.TabIndex = 9
        Me.btnGenerar.Text = "Generar fichero"
        Me.btnGenerar.UseVisualStyleBackColor = True
        '
        'btnGenerarAbrir
        '
        Me.btnGenerarAbrir.Location = New System.Drawing.Point(173, 831)
        Me.btnGenerarAbrir.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnGenerarAbrir.Name = "btnGenerarAbrir"
        Me.btnGenerarAbrir.Size = New System.Drawing.Size(257, 32)
        Me.btnGenerarAbrir.TabIndex = 10
        Me.btnGenerarAbrir.Text = "Generar y abrir el 036 en la AEAT"
        Me.btnGenerarAbrir.UseVisualStyleBackColor = True
        '
        'btnCerrar
        '
        Me.btnCerrar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCerrar.Location = New System.Drawing.Point(803, 831)
        Me.btnCerrar.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.btnCerrar.Name = "btnCerrar"
        Me.btnCerrar.Size = New System.Drawing.Size(117, 32)
        Me.btnCerrar.TabIndex = 11
        Me.btnCerrar.Text = "Cerrar"
        Me.btnCerrar.UseVisualStyleBackColor = True
        '
        'frmModelo036
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCerrar
        Me.ClientSize = New System.Drawing.Size(933, 877)
        Me.Controls.Add(Me.lbEmpresa)
        Me.Controls.Add(Me.lbAviso)
        Me.Controls.Add(Me.gbDeclaracion)
        Me.Controls.Add(Me.gbModificacion)
        Me.Controls.Add(Me.gbRetenciones)
        Me.Controls.Add(Me.gbIva)
        Me.Controls.Add(Me.gbIrpf)
        Me.Controls.Add(Me.gbSociedad)
        Me.Controls.Add(Me.gbRepresentantes)
        Me.Controls.Add(Me.btnGenerar)
        Me.Controls.Add(Me.btnGenerarAbrir)
        Me.Controls.Add(Me.btnCerrar)
        Me.Margin = New System.Windows.Forms.Padding(4, 3, 4, 3)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmModelo036"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modelo 036 - Declaración censal"
        Me.gbDeclaracion.ResumeLayout(False)
        Me.gbDeclaracion.PerformLayout()
        Me.gbModificacion.ResumeLayout(False)
        Me.gbRetenciones.ResumeLayout(False)
        Me.gbRetenciones.PerformLayout()
        Me.gbIva.ResumeLayout(False)
        Me.gbIva.PerformLayout()
        Me.gbIrpf.ResumeLayout(False)
        Me.gbIrpf.PerformLayout()
        Me.gbSociedad.ResumeLayout(False)
        Me.gbSociedad.PerformLayout()
        Me.gbRepresentantes.ResumeLayout(False)
        Me.gbRepresentantes.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbEmpresa As Label
    Friend WithEvents lbAviso As Label
    Friend WithEvents gbDeclaracion As GroupBox
    Friend WithEvents lbTipo As Label
    Friend WithEvents cbTipo As ComboBox
    Friend WithEvents lbEfectos As Label
    Friend WithEvents dtpEfectos As DateTimePicker
    Friend WithEvents lbLugar As Label
    Friend WithEvents txtLugar As TextBox
    Friend WithEvents lbFirma As Label
    Friend WithEvents dtpFirma As DateTimePicker
    Friend WithEvents lbCausaBaja As Label
    Friend WithEvents txtCausaBaja As TextBox
    Friend WithEvents chkAvisos As CheckBox
    Friend WithEvents gbModificacion As GroupBox
    Friend WithEvents clbModificacion As CheckedListBox
    Friend WithEvents gbRetenciones As GroupBox
    Friend WithEvents chk700 As CheckBox
    Friend WithEvents chk701 As CheckBox
    Friend WithEvents chk702 As CheckBox
    Friend WithEvents gbIva As GroupBox
    Friend WithEvents lbInicioIva As Label
    Friend WithEvents cbInicioIva As ComboBox
    Friend WithEvents chkSinIva As CheckBox
    Friend WithEvents chkCaja As CheckBox
    Friend WithEvents chkRoi As CheckBox
    Friend WithEvents chkRedeme As CheckBox
    Friend WithEvents lbRegimen As Label
    Friend WithEvents gbIrpf As GroupBox
    Friend WithEvents lbMetodo As Label
    Friend WithEvents cbMetodoIrpf As ComboBox
    Friend WithEvents chkPagos As CheckBox
    Friend WithEvents gbSociedad As GroupBox
    Friend WithEvents lbConstitucion As Label
    Friend WithEvents dtpConstitucion As DateTimePicker
    Friend WithEvents lbFormaJuridica As Label
    Friend WithEvents txtFormaJuridica As TextBox
    Friend WithEvents chkIS As CheckBox
    Friend WithEvents lbCierre As Label
    Friend WithEvents txtCierre As TextBox
    Friend WithEvents chkSocios As CheckBox
    Friend WithEvents gbRepresentantes As GroupBox
    Friend WithEvents chkRepresentantes As CheckBox
    Friend WithEvents lbCausaRep As Label
    Friend WithEvents cbCausaRepresentacion As ComboBox
    Friend WithEvents lbTipoRep As Label
    Friend WithEvents cbTipoRepresentacion As ComboBox
    Friend WithEvents lbTituloRep As Label
    Friend WithEvents cbTituloRepresentacion As ComboBox
    Friend WithEvents btnGenerar As Button
    Friend WithEvents btnGenerarAbrir As Button
    Friend WithEvents btnCerrar As Button
End Class
