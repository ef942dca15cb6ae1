<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmModelo145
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
        gFamiliares = New GrillaTabla()
        tlpDatos = New TableLayoutPanel()
        lbEjercicio = New Label()
        udEjercicio = New NumericUpDown()
        lbNacimiento = New Label()
        lbSituacion = New Label()
        cbSituacion = New ComboBox()
        lbNifConyuge = New Label()
        txtNifConyuge = New TextBox()
        lbDiscapacidad = New Label()
        cbDiscapacidad = New ComboBox()
        chMovilidad = New CheckBox()
        chPensionista = New CheckBox()
        chDesempleado = New CheckBox()
        chVivienda = New CheckBox()
        chCeuta = New CheckBox()
        lbPension = New Label()
        txtPension = New NumericUpDown()
        lbAnualidades = New Label()
        txtAnualidades = New NumericUpDown()
        lbVoluntario = New Label()
        txtVoluntario = New NumericUpDown()
        barraBotones = New FlowLayoutPanel()
        btnGuardar = New Button()
        btnCerrar = New Button()
        cabecera = New CabeceraAsesoria()
        tlpDatos.SuspendLayout()
        CType(udEjercicio, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtPension, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAnualidades, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtVoluntario, ComponentModel.ISupportInitialize).BeginInit()
        barraBotones.SuspendLayout()
        SuspendLayout()
        ' 
        ' gFamiliares
        ' 
        gFamiliares.Dock = DockStyle.Fill
        gFamiliares.Location = New Point(0, 0)
        gFamiliares.Name = "gFamiliares"
        gFamiliares.Size = New Size(600, 300)
        gFamiliares.TabIndex = 0
        ' 
        ' tlpDatos
        ' 
        tlpDatos.Controls.Add(lbEjercicio, 0, 0)
        tlpDatos.Controls.Add(udEjercicio, 1, 0)
        tlpDatos.Controls.Add(lbNacimiento, 1, 1)
        tlpDatos.Controls.Add(lbSituacion, 0, 2)
        tlpDatos.Controls.Add(cbSituacion, 1, 2)
        tlpDatos.Controls.Add(lbNifConyuge, 0, 3)
        tlpDatos.Controls.Add(txtNifConyuge, 1, 3)
        tlpDatos.Controls.Add(lbDiscapacidad, 0, 4)
        tlpDatos.Controls.Add(cbDiscapacidad, 1, 4)
        tlpDatos.Controls.Add(chMovilidad, 1, 5)
        tlpDatos.Controls.Add(chPensionista, 1, 6)
        tlpDatos.Controls.Add(chDesempleado, 1, 7)
        tlpDatos.Controls.Add(chVivienda, 1, 8)
        tlpDatos.Controls.Add(chCeuta, 1, 9)
        tlpDatos.Controls.Add(lbPension, 0, 10)
        tlpDatos.Controls.Add(txtPension, 1, 10)
        tlpDatos.Controls.Add(lbAnualidades, 0, 11)
        tlpDatos.Controls.Add(txtAnualidades, 1, 11)
        tlpDatos.Controls.Add(lbVoluntario, 0, 12)
        tlpDatos.Controls.Add(txtVoluntario, 1, 12)
        tlpDatos.ColumnStyles.Add(New ColumnStyle)
        tlpDatos.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100F))
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.RowStyles.Add(New RowStyle)
        tlpDatos.AutoSize = True
        tlpDatos.BackColor = Color.White
        tlpDatos.ColumnCount = 2
        tlpDatos.Dock = DockStyle.Top
        tlpDatos.Name = "tlpDatos"
        tlpDatos.Padding = New Padding(8)
        tlpDatos.RowCount = 13
        tlpDatos.Size = New Size(900, 406)
        tlpDatos.TabIndex = 1
        ' 
        ' lbEjercicio
        ' 
        lbEjercicio.AutoSize = True
        lbEjercicio.Margin = New Padding(6, 9, 3, 0)
        lbEjercicio.Name = "lbEjercicio"
        lbEjercicio.Text = "Ejercicio"
        ' 
        ' udEjercicio
        ' 
        udEjercicio.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        udEjercicio.Minimum = New Decimal(New Integer() {2020, 0, 0, 0})
        udEjercicio.Name = "udEjercicio"
        udEjercicio.Size = New Size(70, 23)
        udEjercicio.TabIndex = 2
        udEjercicio.Value = New Decimal(New Integer() {2020, 0, 0, 0})
        ' 
        ' lbNacimiento
        ' 
        lbNacimiento.AutoSize = True
        lbNacimiento.ForeColor = Color.DimGray
        lbNacimiento.Margin = New Padding(3, 6, 3, 0)
        lbNacimiento.Name = "lbNacimiento"
        lbNacimiento.Text = "Nacimiento:"
        ' 
        ' lbSituacion
        ' 
        lbSituacion.AutoSize = True
        lbSituacion.Margin = New Padding(6, 9, 3, 0)
        lbSituacion.Name = "lbSituacion"
        lbSituacion.Text = "Situación familiar"
        ' 
        ' cbSituacion
        ' 
        cbSituacion.Items.AddRange(New Object() {"1 - Soltero/a, viudo/a, divorciado/a o separado/a con hijos a cargo exclusivo", "2 - Casado/a, cónyuge a cargo con rentas inferiores a 1.500 €", "3 - Otras situaciones"})
        cbSituacion.DropDownStyle = ComboBoxStyle.DropDownList
        cbSituacion.FormattingEnabled = True
        cbSituacion.Name = "cbSituacion"
        cbSituacion.Size = New Size(520, 23)
        cbSituacion.TabIndex = 3
        ' 
        ' lbNifConyuge
        ' 
        lbNifConyuge.AutoSize = True
        lbNifConyuge.Margin = New Padding(6, 9, 3, 0)
        lbNifConyuge.Name = "lbNifConyuge"
        lbNifConyuge.Text = "NIF del cónyuge (situación 2)"
        ' 
        ' txtNifConyuge
        ' 
        txtNifConyuge.CharacterCasing = CharacterCasing.Upper
        txtNifConyuge.MaxLength = 9
        txtNifConyuge.Name = "txtNifConyuge"
        txtNifConyuge.Size = New Size(110, 23)
        txtNifConyuge.TabIndex = 4
        ' 
        ' lbDiscapacidad
        ' 
        lbDiscapacidad.AutoSize = True
        lbDiscapacidad.Margin = New Padding(6, 9, 3, 0)
        lbDiscapacidad.Name = "lbDiscapacidad"
        lbDiscapacidad.Text = "Discapacidad"
        ' 
        ' cbDiscapacidad
        ' 
        cbDiscapacidad.Items.AddRange(New Object() {"Sin discapacidad", "33 % a 65 %", "33 % a 65 % con movilidad reducida", "65 % o más"})
        cbDiscapacidad.DropDownStyle = ComboBoxStyle.DropDownList
        cbDiscapacidad.FormattingEnabled = True
        cbDiscapacidad.Name = "cbDiscapacidad"
        cbDiscapacidad.Size = New Size(300, 23)
        cbDiscapacidad.TabIndex = 5
        ' 
        ' chMovilidad
        ' 
        chMovilidad.AutoSize = True
        chMovilidad.Name = "chMovilidad"
        chMovilidad.TabIndex = 6
        chMovilidad.Text = "Movilidad geográfica (nuevo destino que exige cambio de residencia)"
        chMovilidad.UseVisualStyleBackColor = True
        ' 
        ' chPensionista
        ' 
        chPensionista.AutoSize = True
        chPensionista.Name = "chPensionista"
        chPensionista.TabIndex = 7
        chPensionista.Text = "Pensionista"
        chPensionista.UseVisualStyleBackColor = True
        ' 
        ' chDesempleado
        ' 
        chDesempleado.AutoSize = True
        chDesempleado.Name = "chDesempleado"
        chDesempleado.TabIndex = 8
        chDesempleado.Text = "Desempleado inscrito"
        chDesempleado.UseVisualStyleBackColor = True
        ' 
        ' chVivienda
        ' 
        chVivienda.AutoSize = True
        chVivienda.Name = "chVivienda"
        chVivienda.TabIndex = 9
        chVivienda.Text = "Préstamo de vivienda habitual (adquirida antes de 2013)"
        chVivienda.UseVisualStyleBackColor = True
        ' 
        ' chCeuta
        ' 
        chCeuta.AutoSize = True
        chCeuta.Name = "chCeuta"
        chCeuta.TabIndex = 10
        chCeuta.Text = "Residente en Ceuta o Melilla"
        chCeuta.UseVisualStyleBackColor = True
        ' 
        ' lbPension
        ' 
        lbPension.AutoSize = True
        lbPension.Margin = New Padding(6, 9, 3, 0)
        lbPension.Name = "lbPension"
        lbPension.Text = "Pensión compensatoria al cónyuge (anual)"
        ' 
        ' txtPension
        ' 
        txtPension.DecimalPlaces = 2
        txtPension.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        txtPension.Name = "txtPension"
        txtPension.Size = New Size(110, 23)
        txtPension.TabIndex = 11
        txtPension.ThousandsSeparator = True
        ' 
        ' lbAnualidades
        ' 
        lbAnualidades.AutoSize = True
        lbAnualidades.Margin = New Padding(6, 9, 3, 0)
        lbAnualidades.Name = "lbAnualidades"
        lbAnualidades.Text = "Anualidades por alimentos a hijos (anual)"
        ' 
        ' txtAnualidades
        ' 
        txtAnualidades.DecimalPlaces = 2
        txtAnualidades.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        txtAnualidades.Name = "txtAnualidades"
        txtAnualidades.Size = New Size(110, 23)
        txtAnualidades.TabIndex = 12
        txtAnualidades.ThousandsSeparator = True
        ' 
        ' lbVoluntario
        ' 
        lbVoluntario.AutoSize = True
        lbVoluntario.Margin = New Padding(6, 9, 3, 0)
        lbVoluntario.Name = "lbVoluntario"
        lbVoluntario.Text = "Tipo voluntario solicitado (%)"
        ' 
        ' txtVoluntario
        ' 
        txtVoluntario.DecimalPlaces = 2
        txtVoluntario.Maximum = New Decimal(New Integer() {47, 0, 0, 0})
        txtVoluntario.Name = "txtVoluntario"
        txtVoluntario.Size = New Size(70, 23)
        txtVoluntario.TabIndex = 13
        ' 
        ' barraBotones
        ' 
        barraBotones.Controls.Add(btnGuardar)
        barraBotones.Controls.Add(btnCerrar)
        barraBotones.BackColor = Color.White
        barraBotones.Dock = DockStyle.Top
        barraBotones.Name = "barraBotones"
        barraBotones.Padding = New Padding(6, 6, 6, 4)
        barraBotones.Size = New Size(900, 44)
        barraBotones.TabIndex = 14
        barraBotones.WrapContents = False
        ' 
        ' btnGuardar
        ' 
        btnGuardar.BackColor = Color.White
        btnGuardar.Cursor = Cursors.Hand
        btnGuardar.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnGuardar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnGuardar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnGuardar.FlatStyle = FlatStyle.Flat
        btnGuardar.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnGuardar.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnGuardar.Margin = New Padding(3)
        btnGuardar.Name = "btnGuardar"
        btnGuardar.Size = New Size(110, 30)
        btnGuardar.TabIndex = 15
        btnGuardar.Text = "Guardar"
        btnGuardar.UseVisualStyleBackColor = False
        ' 
        ' btnCerrar
        ' 
        btnCerrar.BackColor = Color.White
        btnCerrar.Cursor = Cursors.Hand
        btnCerrar.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnCerrar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnCerrar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnCerrar.FlatStyle = FlatStyle.Flat
        btnCerrar.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnCerrar.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnCerrar.Margin = New Padding(3)
        btnCerrar.Name = "btnCerrar"
        btnCerrar.Size = New Size(90, 30)
        btnCerrar.TabIndex = 16
        btnCerrar.Text = "Cerrar"
        btnCerrar.UseVisualStyleBackColor = False
        ' 
        ' cabecera
        ' 
        cabecera.Dock = DockStyle.Top
        cabecera.Icono = "contratos"
        cabecera.Location = New Point(0, 0)
        cabecera.Name = "cabecera"
        cabecera.Size = New Size(900, 64)
        cabecera.Subtitulo = "Comunicación de datos del perceptor al pagador"
        cabecera.Titulo = "Modelo 145"
        ' 
        ' frmModelo145
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(gFamiliares)
        Controls.Add(tlpDatos)
        Controls.Add(barraBotones)
        Controls.Add(cabecera)
        BackColor = Color.FromArgb(CByte(246), CByte(248), CByte(251))
        ClientSize = New Size(884, 641)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        MinimizeBox = False
        MinimumSize = New Size(760, 480)
        Name = "frmModelo145"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "ElreLix · Modelo 145"
        barraBotones.ResumeLayout(False)
        barraBotones.PerformLayout()
        CType(txtVoluntario, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAnualidades, ComponentModel.ISupportInitialize).EndInit()
        CType(txtPension, ComponentModel.ISupportInitialize).EndInit()
        CType(udEjercicio, ComponentModel.ISupportInitialize).EndInit()
        tlpDatos.ResumeLayout(False)
        tlpDatos.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents gFamiliares As GrillaTabla
    Friend WithEvents tlpDatos As TableLayoutPanel
    Friend WithEvents lbEjercicio As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents lbNacimiento As Label
    Friend WithEvents lbSituacion As Label
    Friend WithEvents cbSituacion As ComboBox
    Friend WithEvents lbNifConyuge As Label
    Friend WithEvents txtNifConyuge As TextBox
    Friend WithEvents lbDiscapacidad As Label
    Friend WithEvents cbDiscapacidad As ComboBox
    Friend WithEvents chMovilidad As CheckBox
    Friend WithEvents chPensionista As CheckBox
    Friend WithEvents chDesempleado As CheckBox
    Friend WithEvents chVivienda As CheckBox
    Friend WithEvents chCeuta As CheckBox
    Friend WithEvents lbPension As Label
    Friend WithEvents txtPension As NumericUpDown
    Friend WithEvents lbAnualidades As Label
    Friend WithEvents txtAnualidades As NumericUpDown
    Friend WithEvents lbVoluntario As Label
    Friend WithEvents txtVoluntario As NumericUpDown
    Friend WithEvents barraBotones As FlowLayoutPanel
    Friend WithEvents btnGuardar As Button
    Friend WithEvents btnCerrar As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
