<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmNuevaSolicitudContrato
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
        pnLista = New Panel()
        lvDocumentos = New ListView()
        pnComentario = New Panel()
        txtObservaciones = New TextBox()
        lbComentario = New Label()
        barraDocumentos = New FlowLayoutPanel()
        btnAnadirDocumentos = New Button()
        btnQuitarDocumento = New Button()
        lbAyudaDocumentos = New Label()
        lbTituloDocumentos = New Label()
        tlpModificacion = New TableLayoutPanel()
        lbEfectoModif = New Label()
        dtEfectoModif = New DateTimePicker()
        lbTipoModif = New Label()
        cbTipoModificacion = New ComboBox()
        lbDescripcionModif = New Label()
        txtDescripcionModif = New TextBox()
        tlpBaja = New TableLayoutPanel()
        lbFechaBaja = New Label()
        dtBaja = New DateTimePicker()
        lbCausaBaja = New Label()
        cbCausaBaja = New ComboBox()
        lbVacaciones = New Label()
        udVacacionesPendientes = New NumericUpDown()
        tlpCondiciones = New TableLayoutPanel()
        lbTipo = New Label()
        cbTipo = New ComboBox()
        lbCausa = New Label()
        txtCausa = New TextBox()
        lbJornada = New Label()
        flJornada = New FlowLayoutPanel()
        cbJornada = New ComboBox()
        lbHoras = New Label()
        udHoras = New NumericUpDown()
        lbHorario = New Label()
        txtHorario = New TextBox()
        lbInicio = New Label()
        flFechas = New FlowLayoutPanel()
        dtInicio = New DateTimePicker()
        chFin = New CheckBox()
        dtFin = New DateTimePicker()
        lbPuesto = New Label()
        txtPuesto = New TextBox()
        lbCentro = New Label()
        txtCentro = New TextBox()
        lbSalario = New Label()
        flSalario = New FlowLayoutPanel()
        udSalario = New NumericUpDown()
        cbSalario = New ComboBox()
        lbEn = New Label()
        udPagas = New NumericUpDown()
        lbPagas = New Label()
        lbPrueba = New Label()
        txtPrueba = New TextBox()
        lbTituloCondiciones = New Label()
        tlpTrabajador = New TableLayoutPanel()
        lbObrero = New Label()
        cbObrero = New ComboBox()
        lbTrabajador = New Label()
        txtTrabajador = New TextBox()
        lbTituloTrabajador = New Label()
        barraEnviar = New FlowLayoutPanel()
        btnEnviar = New Button()
        btnCancelar = New Button()
        cabecera = New CabeceraAsesoria()
        colDocumento = New ColumnHeader()
        colCarpeta = New ColumnHeader()
        colTamano = New ColumnHeader()
        pnLista.SuspendLayout()
        pnComentario.SuspendLayout()
        barraDocumentos.SuspendLayout()
        tlpModificacion.SuspendLayout()
        tlpBaja.SuspendLayout()
        CType(udVacacionesPendientes, ComponentModel.ISupportInitialize).BeginInit()
        tlpCondiciones.SuspendLayout()
        flJornada.SuspendLayout()
        CType(udHoras, ComponentModel.ISupportInitialize).BeginInit()
        flFechas.SuspendLayout()
        flSalario.SuspendLayout()
        CType(udSalario, ComponentModel.ISupportInitialize).BeginInit()
        CType(udPagas, ComponentModel.ISupportInitialize).BeginInit()
        tlpTrabajador.SuspendLayout()
        barraEnviar.SuspendLayout()
        SuspendLayout()
        ' 
        ' pnLista
        ' 
        pnLista.Controls.Add(lvDocumentos)
        pnLista.BackColor = Color.White
        pnLista.Dock = DockStyle.Fill
        pnLista.Name = "pnLista"
        pnLista.Padding = New Padding(8, 0, 8, 6)
        pnLista.Size = New Size(880, 150)
        pnLista.TabIndex = 0
        ' 
        ' lvDocumentos
        ' 
        lvDocumentos.Columns.AddRange(New ColumnHeader() {colDocumento, colCarpeta, colTamano})
        lvDocumentos.AllowDrop = True
        lvDocumentos.BorderStyle = BorderStyle.FixedSingle
        lvDocumentos.Dock = DockStyle.Fill
        lvDocumentos.FullRowSelect = True
        lvDocumentos.HeaderStyle = ColumnHeaderStyle.Nonclickable
        lvDocumentos.HideSelection = False
        lvDocumentos.Name = "lvDocumentos"
        lvDocumentos.Size = New Size(860, 150)
        lvDocumentos.TabIndex = 1
        lvDocumentos.UseCompatibleStateImageBehavior = False
        lvDocumentos.View = View.Details
        ' 
        ' pnComentario
        ' 
        pnComentario.Controls.Add(txtObservaciones)
        pnComentario.Controls.Add(lbComentario)
        pnComentario.BackColor = Color.White
        pnComentario.Dock = DockStyle.Bottom
        pnComentario.Name = "pnComentario"
        pnComentario.Padding = New Padding(8, 0, 8, 8)
        pnComentario.Size = New Size(880, 100)
        pnComentario.TabIndex = 2
        ' 
        ' txtObservaciones
        ' 
        txtObservaciones.Dock = DockStyle.Fill
        txtObservaciones.Multiline = True
        txtObservaciones.Name = "txtObservaciones"
        txtObservaciones.ScrollBars = ScrollBars.Vertical
        txtObservaciones.Size = New Size(860, 70)
        txtObservaciones.TabIndex = 3
        ' 
        ' lbComentario
        ' 
        lbComentario.Dock = DockStyle.Top
        lbComentario.Name = "lbComentario"
        lbComentario.Padding = New Padding(0, 4, 0, 0)
        lbComentario.Size = New Size(860, 22)
        lbComentario.Text = "Comentario para la asesoría (opcional)"
        ' 
        ' barraDocumentos
        ' 
        barraDocumentos.Controls.Add(btnAnadirDocumentos)
        barraDocumentos.Controls.Add(btnQuitarDocumento)
        barraDocumentos.BackColor = Color.White
        barraDocumentos.Dock = DockStyle.Top
        barraDocumentos.Name = "barraDocumentos"
        barraDocumentos.Padding = New Padding(6, 2, 6, 0)
        barraDocumentos.Size = New Size(880, 38)
        barraDocumentos.TabIndex = 4
        barraDocumentos.WrapContents = False
        ' 
        ' btnAnadirDocumentos
        ' 
        btnAnadirDocumentos.BackColor = Color.White
        btnAnadirDocumentos.Cursor = Cursors.Hand
        btnAnadirDocumentos.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnAnadirDocumentos.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnAnadirDocumentos.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnAnadirDocumentos.FlatStyle = FlatStyle.Flat
        btnAnadirDocumentos.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnAnadirDocumentos.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnAnadirDocumentos.Margin = New Padding(3)
        btnAnadirDocumentos.Name = "btnAnadirDocumentos"
        btnAnadirDocumentos.Size = New Size(150, 30)
        btnAnadirDocumentos.TabIndex = 5
        btnAnadirDocumentos.Text = "Añadir documentos"
        btnAnadirDocumentos.UseVisualStyleBackColor = False
        ' 
        ' btnQuitarDocumento
        ' 
        btnQuitarDocumento.BackColor = Color.White
        btnQuitarDocumento.Cursor = Cursors.Hand
        btnQuitarDocumento.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnQuitarDocumento.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnQuitarDocumento.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnQuitarDocumento.FlatStyle = FlatStyle.Flat
        btnQuitarDocumento.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnQuitarDocumento.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnQuitarDocumento.Margin = New Padding(3)
        btnQuitarDocumento.Name = "btnQuitarDocumento"
        btnQuitarDocumento.Size = New Size(80, 30)
        btnQuitarDocumento.TabIndex = 6
        btnQuitarDocumento.Text = "Quitar"
        btnQuitarDocumento.UseVisualStyleBackColor = False
        ' 
        ' lbAyudaDocumentos
        ' 
        lbAyudaDocumentos.BackColor = Color.White
        lbAyudaDocumentos.Dock = DockStyle.Top
        lbAyudaDocumentos.ForeColor = Color.DimGray
        lbAyudaDocumentos.Name = "lbAyudaDocumentos"
        lbAyudaDocumentos.Padding = New Padding(8, 0, 8, 0)
        lbAyudaDocumentos.Size = New Size(880, 22)
        lbAyudaDocumentos.Text = "DNI o NIE por las dos caras y, si la tiene, la tarjeta de la Seguridad Social. Arrastre aquí los archivos o pulse ""Añadir documentos""."
        ' 
        ' lbTituloDocumentos
        ' 
        lbTituloDocumentos.BackColor = Color.White
        lbTituloDocumentos.Dock = DockStyle.Top
        lbTituloDocumentos.Font = New Font("Segoe UI Semibold", 10.5F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbTituloDocumentos.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        lbTituloDocumentos.Name = "lbTituloDocumentos"
        lbTituloDocumentos.Padding = New Padding(8, 8, 0, 0)
        lbTituloDocumentos.Size = New Size(880, 28)
        lbTituloDocumentos.Text = "Documentos de identidad del trabajador *"
        ' 
        ' tlpModificacion
        ' 
        tlpModificacion.Controls.Add(lbEfectoModif, 0, 0)
        tlpModificacion.Controls.Add(dtEfectoModif, 1, 0)
        tlpModificacion.Controls.Add(lbTipoModif, 0, 1)
        tlpModificacion.Controls.Add(cbTipoModificacion, 1, 1)
        tlpModificacion.Controls.Add(lbDescripcionModif, 0, 2)
        tlpModificacion.Controls.Add(txtDescripcionModif, 1, 2)
        tlpModificacion.ColumnStyles.Add(New ColumnStyle())
        tlpModificacion.ColumnStyles.Add(New ColumnStyle())
        tlpModificacion.RowStyles.Add(New RowStyle())
        tlpModificacion.RowStyles.Add(New RowStyle())
        tlpModificacion.RowStyles.Add(New RowStyle())
        tlpModificacion.AutoSize = True
        tlpModificacion.BackColor = Color.White
        tlpModificacion.ColumnCount = 2
        tlpModificacion.Dock = DockStyle.Top
        tlpModificacion.Name = "tlpModificacion"
        tlpModificacion.Padding = New Padding(8)
        tlpModificacion.Padding = New Padding(8, 0, 8, 4)
        tlpModificacion.RowCount = 3
        tlpModificacion.Size = New Size(900, 106)
        tlpModificacion.TabIndex = 7
        ' 
        ' lbEfectoModif
        ' 
        lbEfectoModif.AutoSize = True
        lbEfectoModif.Margin = New Padding(6, 9, 3, 0)
        lbEfectoModif.Name = "lbEfectoModif"
        lbEfectoModif.Text = "Fecha de efectos *"
        ' 
        ' dtEfectoModif
        ' 
        dtEfectoModif.Format = DateTimePickerFormat.Short
        dtEfectoModif.Name = "dtEfectoModif"
        dtEfectoModif.Size = New Size(110, 23)
        dtEfectoModif.TabIndex = 8
        ' 
        ' lbTipoModif
        ' 
        lbTipoModif.AutoSize = True
        lbTipoModif.Margin = New Padding(6, 9, 3, 0)
        lbTipoModif.Name = "lbTipoModif"
        lbTipoModif.Text = "Qué se modifica *"
        ' 
        ' cbTipoModificacion
        ' 
        cbTipoModificacion.Items.AddRange(New Object() {"Jornada u horario", "Salario", "Puesto o categoría", "Conversión a indefinido", "Prórroga del contrato", "Otra (indicar en la descripción)"})
        cbTipoModificacion.DropDownStyle = ComboBoxStyle.DropDownList
        cbTipoModificacion.FormattingEnabled = True
        cbTipoModificacion.Name = "cbTipoModificacion"
        cbTipoModificacion.Size = New Size(380, 23)
        cbTipoModificacion.TabIndex = 9
        ' 
        ' lbDescripcionModif
        ' 
        lbDescripcionModif.AutoSize = True
        lbDescripcionModif.Margin = New Padding(6, 9, 3, 0)
        lbDescripcionModif.Name = "lbDescripcionModif"
        lbDescripcionModif.Text = "Descripción del cambio *"
        ' 
        ' txtDescripcionModif
        ' 
        txtDescripcionModif.Multiline = True
        txtDescripcionModif.Name = "txtDescripcionModif"
        txtDescripcionModif.ScrollBars = ScrollBars.Vertical
        txtDescripcionModif.Size = New Size(520, 60)
        txtDescripcionModif.TabIndex = 10
        ' 
        ' tlpBaja
        ' 
        tlpBaja.Controls.Add(lbFechaBaja, 0, 0)
        tlpBaja.Controls.Add(dtBaja, 1, 0)
        tlpBaja.Controls.Add(lbCausaBaja, 0, 1)
        tlpBaja.Controls.Add(cbCausaBaja, 1, 1)
        tlpBaja.Controls.Add(lbVacaciones, 0, 2)
        tlpBaja.Controls.Add(udVacacionesPendientes, 1, 2)
        tlpBaja.ColumnStyles.Add(New ColumnStyle())
        tlpBaja.ColumnStyles.Add(New ColumnStyle())
        tlpBaja.RowStyles.Add(New RowStyle())
        tlpBaja.RowStyles.Add(New RowStyle())
        tlpBaja.RowStyles.Add(New RowStyle())
        tlpBaja.AutoSize = True
        tlpBaja.BackColor = Color.White
        tlpBaja.ColumnCount = 2
        tlpBaja.Dock = DockStyle.Top
        tlpBaja.Name = "tlpBaja"
        tlpBaja.Padding = New Padding(8)
        tlpBaja.Padding = New Padding(8, 0, 8, 4)
        tlpBaja.RowCount = 3
        tlpBaja.Size = New Size(900, 106)
        tlpBaja.TabIndex = 11
        ' 
        ' lbFechaBaja
        ' 
        lbFechaBaja.AutoSize = True
        lbFechaBaja.Margin = New Padding(6, 9, 3, 0)
        lbFechaBaja.Name = "lbFechaBaja"
        lbFechaBaja.Text = "Fecha de baja *"
        ' 
        ' dtBaja
        ' 
        dtBaja.Format = DateTimePickerFormat.Short
        dtBaja.Name = "dtBaja"
        dtBaja.Size = New Size(110, 23)
        dtBaja.TabIndex = 12
        ' 
        ' lbCausaBaja
        ' 
        lbCausaBaja.AutoSize = True
        lbCausaBaja.Margin = New Padding(6, 9, 3, 0)
        lbCausaBaja.Name = "lbCausaBaja"
        lbCausaBaja.Text = "Causa de la baja *"
        ' 
        ' cbCausaBaja
        ' 
        cbCausaBaja.Items.AddRange(New Object() {"Fin de contrato temporal", "Baja voluntaria (dimisión)", "No superación del periodo de prueba", "Despido disciplinario", "Despido objetivo", "Otra (indicar en el comentario)"})
        cbCausaBaja.DropDownStyle = ComboBoxStyle.DropDownList
        cbCausaBaja.FormattingEnabled = True
        cbCausaBaja.Name = "cbCausaBaja"
        cbCausaBaja.Size = New Size(380, 23)
        cbCausaBaja.TabIndex = 13
        ' 
        ' lbVacaciones
        ' 
        lbVacaciones.AutoSize = True
        lbVacaciones.Margin = New Padding(6, 9, 3, 0)
        lbVacaciones.Name = "lbVacaciones"
        lbVacaciones.Text = "Vacaciones pendientes de disfrutar (días)"
        ' 
        ' udVacacionesPendientes
        ' 
        udVacacionesPendientes.DecimalPlaces = 1
        udVacacionesPendientes.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        udVacacionesPendientes.Name = "udVacacionesPendientes"
        udVacacionesPendientes.Size = New Size(70, 23)
        udVacacionesPendientes.TabIndex = 14
        ' 
        ' tlpCondiciones
        ' 
        tlpCondiciones.Controls.Add(lbTipo, 0, 0)
        tlpCondiciones.Controls.Add(cbTipo, 1, 0)
        tlpCondiciones.Controls.Add(lbCausa, 0, 1)
        tlpCondiciones.Controls.Add(txtCausa, 1, 1)
        tlpCondiciones.Controls.Add(lbJornada, 0, 2)
        tlpCondiciones.Controls.Add(flJornada, 1, 2)
        tlpCondiciones.Controls.Add(lbHorario, 0, 3)
        tlpCondiciones.Controls.Add(txtHorario, 1, 3)
        tlpCondiciones.Controls.Add(lbInicio, 0, 4)
        tlpCondiciones.Controls.Add(flFechas, 1, 4)
        tlpCondiciones.Controls.Add(lbPuesto, 0, 5)
        tlpCondiciones.Controls.Add(txtPuesto, 1, 5)
        tlpCondiciones.Controls.Add(lbCentro, 0, 6)
        tlpCondiciones.Controls.Add(txtCentro, 1, 6)
        tlpCondiciones.Controls.Add(lbSalario, 0, 7)
        tlpCondiciones.Controls.Add(flSalario, 1, 7)
        tlpCondiciones.Controls.Add(lbPrueba, 0, 8)
        tlpCondiciones.Controls.Add(txtPrueba, 1, 8)
        tlpCondiciones.ColumnStyles.Add(New ColumnStyle())
        tlpCondiciones.ColumnStyles.Add(New ColumnStyle())
        tlpCondiciones.RowStyles.Add(New RowStyle())
        tlpCondiciones.RowStyles.Add(New RowStyle())
        tlpCondiciones.RowStyles.Add(New RowStyle())
        tlpCondiciones.RowStyles.Add(New RowStyle())
        tlpCondiciones.RowStyles.Add(New RowStyle())
        tlpCondiciones.RowStyles.Add(New RowStyle())
        tlpCondiciones.RowStyles.Add(New RowStyle())
        tlpCondiciones.RowStyles.Add(New RowStyle())
        tlpCondiciones.RowStyles.Add(New RowStyle())
        tlpCondiciones.AutoSize = True
        tlpCondiciones.BackColor = Color.White
        tlpCondiciones.ColumnCount = 2
        tlpCondiciones.Dock = DockStyle.Top
        tlpCondiciones.Name = "tlpCondiciones"
        tlpCondiciones.Padding = New Padding(8)
        tlpCondiciones.Padding = New Padding(8, 0, 8, 4)
        tlpCondiciones.RowCount = 9
        tlpCondiciones.Size = New Size(900, 286)
        tlpCondiciones.TabIndex = 15
        ' 
        ' lbTipo
        ' 
        lbTipo.AutoSize = True
        lbTipo.Margin = New Padding(6, 9, 3, 0)
        lbTipo.Name = "lbTipo"
        lbTipo.Text = "Tipo de contrato *"
        ' 
        ' cbTipo
        ' 
        cbTipo.DropDownStyle = ComboBoxStyle.DropDownList
        cbTipo.FormattingEnabled = True
        cbTipo.Name = "cbTipo"
        cbTipo.Size = New Size(380, 23)
        cbTipo.TabIndex = 16
        ' 
        ' lbCausa
        ' 
        lbCausa.AutoSize = True
        lbCausa.Margin = New Padding(6, 9, 3, 0)
        lbCausa.Name = "lbCausa"
        lbCausa.Text = "Causa del contrato temporal *"
        ' 
        ' txtCausa
        ' 
        txtCausa.Name = "txtCausa"
        txtCausa.Size = New Size(520, 23)
        txtCausa.TabIndex = 17
        ' 
        ' lbJornada
        ' 
        lbJornada.AutoSize = True
        lbJornada.Margin = New Padding(6, 9, 3, 0)
        lbJornada.Name = "lbJornada"
        lbJornada.Text = "Jornada"
        ' 
        ' flJornada
        ' 
        flJornada.Controls.Add(cbJornada)
        flJornada.Controls.Add(lbHoras)
        flJornada.Controls.Add(udHoras)
        flJornada.AutoSize = True
        flJornada.BackColor = Color.White
        flJornada.Margin = New Padding(0)
        flJornada.Name = "flJornada"
        flJornada.Size = New Size(500, 30)
        flJornada.TabIndex = 18
        flJornada.WrapContents = False
        ' 
        ' cbJornada
        ' 
        cbJornada.Items.AddRange(New Object() {"Completa", "Parcial"})
        cbJornada.DropDownStyle = ComboBoxStyle.DropDownList
        cbJornada.FormattingEnabled = True
        cbJornada.Name = "cbJornada"
        cbJornada.Size = New Size(100, 23)
        cbJornada.TabIndex = 19
        ' 
        ' lbHoras
        ' 
        lbHoras.AutoSize = True
        lbHoras.Margin = New Padding(6, 9, 3, 0)
        lbHoras.Name = "lbHoras"
        lbHoras.Text = "Horas a la semana"
        ' 
        ' udHoras
        ' 
        udHoras.DecimalPlaces = 2
        udHoras.Enabled = False
        udHoras.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        udHoras.Name = "udHoras"
        udHoras.Size = New Size(70, 23)
        udHoras.TabIndex = 20
        udHoras.Value = New Decimal(New Integer() {40, 0, 0, 0})
        ' 
        ' lbHorario
        ' 
        lbHorario.AutoSize = True
        lbHorario.Margin = New Padding(6, 9, 3, 0)
        lbHorario.Name = "lbHorario"
        lbHorario.Text = "Horario / distribución"
        ' 
        ' txtHorario
        ' 
        txtHorario.Name = "txtHorario"
        txtHorario.Size = New Size(380, 23)
        txtHorario.TabIndex = 21
        ' 
        ' lbInicio
        ' 
        lbInicio.AutoSize = True
        lbInicio.Margin = New Padding(6, 9, 3, 0)
        lbInicio.Name = "lbInicio"
        lbInicio.Text = "Fecha de inicio *"
        ' 
        ' flFechas
        ' 
        flFechas.Controls.Add(dtInicio)
        flFechas.Controls.Add(chFin)
        flFechas.Controls.Add(dtFin)
        flFechas.AutoSize = True
        flFechas.BackColor = Color.White
        flFechas.Margin = New Padding(0)
        flFechas.Name = "flFechas"
        flFechas.Size = New Size(500, 30)
        flFechas.TabIndex = 22
        flFechas.WrapContents = False
        ' 
        ' dtInicio
        ' 
        dtInicio.Format = DateTimePickerFormat.Short
        dtInicio.Name = "dtInicio"
        dtInicio.Size = New Size(110, 23)
        dtInicio.TabIndex = 23
        ' 
        ' chFin
        ' 
        chFin.AutoSize = True
        chFin.Margin = New Padding(14, 7, 3, 0)
        chFin.Name = "chFin"
        chFin.TabIndex = 24
        chFin.Text = "Fecha de fin"
        chFin.UseVisualStyleBackColor = True
        ' 
        ' dtFin
        ' 
        dtFin.Enabled = False
        dtFin.Format = DateTimePickerFormat.Short
        dtFin.Name = "dtFin"
        dtFin.Size = New Size(110, 23)
        dtFin.TabIndex = 25
        ' 
        ' lbPuesto
        ' 
        lbPuesto.AutoSize = True
        lbPuesto.Margin = New Padding(6, 9, 3, 0)
        lbPuesto.Name = "lbPuesto"
        lbPuesto.Text = "Puesto / categoría *"
        ' 
        ' txtPuesto
        ' 
        txtPuesto.Name = "txtPuesto"
        txtPuesto.Size = New Size(380, 23)
        txtPuesto.TabIndex = 26
        ' 
        ' lbCentro
        ' 
        lbCentro.AutoSize = True
        lbCentro.Margin = New Padding(6, 9, 3, 0)
        lbCentro.Name = "lbCentro"
        lbCentro.Text = "Centro de trabajo"
        ' 
        ' txtCentro
        ' 
        txtCentro.Name = "txtCentro"
        txtCentro.Size = New Size(380, 23)
        txtCentro.TabIndex = 27
        ' 
        ' lbSalario
        ' 
        lbSalario.AutoSize = True
        lbSalario.Margin = New Padding(6, 9, 3, 0)
        lbSalario.Name = "lbSalario"
        lbSalario.Text = "Salario bruto (0 = convenio)"
        ' 
        ' flSalario
        ' 
        flSalario.Controls.Add(udSalario)
        flSalario.Controls.Add(cbSalario)
        flSalario.Controls.Add(lbEn)
        flSalario.Controls.Add(udPagas)
        flSalario.Controls.Add(lbPagas)
        flSalario.AutoSize = True
        flSalario.BackColor = Color.White
        flSalario.Margin = New Padding(0)
        flSalario.Name = "flSalario"
        flSalario.Size = New Size(500, 30)
        flSalario.TabIndex = 28
        flSalario.WrapContents = False
        ' 
        ' udSalario
        ' 
        udSalario.DecimalPlaces = 2
        udSalario.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        udSalario.Name = "udSalario"
        udSalario.Size = New Size(110, 23)
        udSalario.TabIndex = 29
        udSalario.ThousandsSeparator = True
        ' 
        ' cbSalario
        ' 
        cbSalario.Items.AddRange(New Object() {"anuales", "mensuales"})
        cbSalario.DropDownStyle = ComboBoxStyle.DropDownList
        cbSalario.FormattingEnabled = True
        cbSalario.Name = "cbSalario"
        cbSalario.Size = New Size(100, 23)
        cbSalario.TabIndex = 30
        ' 
        ' lbEn
        ' 
        lbEn.AutoSize = True
        lbEn.Margin = New Padding(6, 9, 3, 0)
        lbEn.Name = "lbEn"
        lbEn.Text = "en"
        ' 
        ' udPagas
        ' 
        udPagas.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        udPagas.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        udPagas.Name = "udPagas"
        udPagas.Size = New Size(55, 23)
        udPagas.TabIndex = 31
        udPagas.Value = New Decimal(New Integer() {14, 0, 0, 0})
        ' 
        ' lbPagas
        ' 
        lbPagas.AutoSize = True
        lbPagas.Margin = New Padding(6, 9, 3, 0)
        lbPagas.Name = "lbPagas"
        lbPagas.Text = "pagas"
        ' 
        ' lbPrueba
        ' 
        lbPrueba.AutoSize = True
        lbPrueba.Margin = New Padding(6, 9, 3, 0)
        lbPrueba.Name = "lbPrueba"
        lbPrueba.Text = "Periodo de prueba"
        ' 
        ' txtPrueba
        ' 
        txtPrueba.Name = "txtPrueba"
        txtPrueba.Size = New Size(200, 23)
        txtPrueba.TabIndex = 32
        ' 
        ' lbTituloCondiciones
        ' 
        lbTituloCondiciones.BackColor = Color.White
        lbTituloCondiciones.Dock = DockStyle.Top
        lbTituloCondiciones.Font = New Font("Segoe UI Semibold", 10.5F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbTituloCondiciones.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        lbTituloCondiciones.Name = "lbTituloCondiciones"
        lbTituloCondiciones.Padding = New Padding(8, 8, 0, 0)
        lbTituloCondiciones.Size = New Size(880, 28)
        lbTituloCondiciones.Text = "Condiciones del contrato"
        ' 
        ' tlpTrabajador
        ' 
        tlpTrabajador.Controls.Add(lbObrero, 0, 0)
        tlpTrabajador.Controls.Add(cbObrero, 1, 0)
        tlpTrabajador.Controls.Add(lbTrabajador, 0, 1)
        tlpTrabajador.Controls.Add(txtTrabajador, 1, 1)
        tlpTrabajador.ColumnStyles.Add(New ColumnStyle())
        tlpTrabajador.ColumnStyles.Add(New ColumnStyle())
        tlpTrabajador.RowStyles.Add(New RowStyle())
        tlpTrabajador.RowStyles.Add(New RowStyle())
        tlpTrabajador.AutoSize = True
        tlpTrabajador.BackColor = Color.White
        tlpTrabajador.ColumnCount = 2
        tlpTrabajador.Dock = DockStyle.Top
        tlpTrabajador.Name = "tlpTrabajador"
        tlpTrabajador.Padding = New Padding(8)
        tlpTrabajador.Padding = New Padding(8, 0, 8, 4)
        tlpTrabajador.RowCount = 2
        tlpTrabajador.Size = New Size(900, 76)
        tlpTrabajador.TabIndex = 33
        ' 
        ' lbObrero
        ' 
        lbObrero.AutoSize = True
        lbObrero.Margin = New Padding(6, 9, 3, 0)
        lbObrero.Name = "lbObrero"
        lbObrero.Text = "Trabajador del programa"
        ' 
        ' cbObrero
        ' 
        cbObrero.DropDownStyle = ComboBoxStyle.DropDownList
        cbObrero.FormattingEnabled = True
        cbObrero.Name = "cbObrero"
        cbObrero.Size = New Size(380, 23)
        cbObrero.TabIndex = 34
        ' 
        ' lbTrabajador
        ' 
        lbTrabajador.AutoSize = True
        lbTrabajador.Margin = New Padding(6, 9, 3, 0)
        lbTrabajador.Name = "lbTrabajador"
        lbTrabajador.Text = "Nombre del trabajador *"
        ' 
        ' txtTrabajador
        ' 
        txtTrabajador.Name = "txtTrabajador"
        txtTrabajador.Size = New Size(380, 23)
        txtTrabajador.TabIndex = 35
        ' 
        ' lbTituloTrabajador
        ' 
        lbTituloTrabajador.BackColor = Color.White
        lbTituloTrabajador.Dock = DockStyle.Top
        lbTituloTrabajador.Font = New Font("Segoe UI Semibold", 10.5F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbTituloTrabajador.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        lbTituloTrabajador.Name = "lbTituloTrabajador"
        lbTituloTrabajador.Padding = New Padding(8, 8, 0, 0)
        lbTituloTrabajador.Size = New Size(880, 28)
        lbTituloTrabajador.Text = "Trabajador"
        ' 
        ' barraEnviar
        ' 
        barraEnviar.Controls.Add(btnEnviar)
        barraEnviar.Controls.Add(btnCancelar)
        barraEnviar.BackColor = Color.White
        barraEnviar.Dock = DockStyle.Bottom
        barraEnviar.FlowDirection = FlowDirection.RightToLeft
        barraEnviar.Name = "barraEnviar"
        barraEnviar.Padding = New Padding(6, 6, 10, 6)
        barraEnviar.Size = New Size(880, 46)
        barraEnviar.TabIndex = 36
        barraEnviar.WrapContents = False
        ' 
        ' btnEnviar
        ' 
        btnEnviar.BackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnEnviar.Cursor = Cursors.Hand
        btnEnviar.FlatAppearance.BorderColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnEnviar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnEnviar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(58), CByte(84), CByte(120))
        btnEnviar.FlatStyle = FlatStyle.Flat
        btnEnviar.Font = New Font("Segoe UI", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnEnviar.ForeColor = Color.White
        btnEnviar.Margin = New Padding(3)
        btnEnviar.Name = "btnEnviar"
        btnEnviar.Size = New Size(190, 30)
        btnEnviar.TabIndex = 37
        btnEnviar.Text = "1. Enviar a la asesoría"
        btnEnviar.UseVisualStyleBackColor = False
        ' 
        ' btnCancelar
        ' 
        btnCancelar.BackColor = Color.White
        btnCancelar.Cursor = Cursors.Hand
        btnCancelar.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnCancelar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnCancelar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnCancelar.FlatStyle = FlatStyle.Flat
        btnCancelar.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnCancelar.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnCancelar.Margin = New Padding(3)
        btnCancelar.Name = "btnCancelar"
        btnCancelar.Size = New Size(100, 30)
        btnCancelar.TabIndex = 38
        btnCancelar.Text = "Cancelar"
        btnCancelar.UseVisualStyleBackColor = False
        ' 
        ' cabecera
        ' 
        cabecera.Dock = DockStyle.Top
        cabecera.Icono = "solicitud"
        cabecera.Location = New Point(0, 0)
        cabecera.Name = "cabecera"
        cabecera.Size = New Size(900, 64)
        cabecera.Subtitulo = "Indique las condiciones del contrato y adjunte los documentos de identidad del tr" &
    "abajador"
        cabecera.Titulo = "Nueva solicitud de contrato"
        ' 
        ' colDocumento
        ' 
        colDocumento.Name = "colDocumento"
        colDocumento.Text = "Documento"
        colDocumento.Width = 300
        ' 
        ' colCarpeta
        ' 
        colCarpeta.Name = "colCarpeta"
        colCarpeta.Text = "Carpeta"
        colCarpeta.Width = 380
        ' 
        ' colTamano
        ' 
        colTamano.Name = "colTamano"
        colTamano.Text = "Tamaño"
        colTamano.TextAlign = HorizontalAlignment.Right
        colTamano.Width = 90
        ' 
        ' frmNuevaSolicitudContrato
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(pnLista)
        Controls.Add(pnComentario)
        Controls.Add(barraDocumentos)
        Controls.Add(lbAyudaDocumentos)
        Controls.Add(lbTituloDocumentos)
        Controls.Add(tlpModificacion)
        Controls.Add(tlpBaja)
        Controls.Add(tlpCondiciones)
        Controls.Add(lbTituloCondiciones)
        Controls.Add(tlpTrabajador)
        Controls.Add(lbTituloTrabajador)
        Controls.Add(barraEnviar)
        Controls.Add(cabecera)
        BackColor = Color.FromArgb(CByte(246), CByte(248), CByte(251))
        ClientSize = New Size(884, 781)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        MinimizeBox = False
        MinimumSize = New Size(760, 480)
        Name = "frmNuevaSolicitudContrato"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "ElreLix · Nueva solicitud de contrato"
        barraEnviar.ResumeLayout(False)
        barraEnviar.PerformLayout()
        tlpTrabajador.ResumeLayout(False)
        tlpTrabajador.PerformLayout()
        CType(udPagas, ComponentModel.ISupportInitialize).EndInit()
        CType(udSalario, ComponentModel.ISupportInitialize).EndInit()
        flSalario.ResumeLayout(False)
        flSalario.PerformLayout()
        flFechas.ResumeLayout(False)
        flFechas.PerformLayout()
        CType(udHoras, ComponentModel.ISupportInitialize).EndInit()
        flJornada.ResumeLayout(False)
        flJornada.PerformLayout()
        tlpCondiciones.ResumeLayout(False)
        tlpCondiciones.PerformLayout()
        CType(udVacacionesPendientes, ComponentModel.ISupportInitialize).EndInit()
        tlpBaja.ResumeLayout(False)
        tlpBaja.PerformLayout()
        tlpModificacion.ResumeLayout(False)
        tlpModificacion.PerformLayout()
        barraDocumentos.ResumeLayout(False)
        barraDocumentos.PerformLayout()
        pnComentario.ResumeLayout(False)
        pnLista.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents pnLista As Panel
    Friend WithEvents lvDocumentos As ListView
    Friend WithEvents pnComentario As Panel
    Friend WithEvents txtObservaciones As TextBox
    Friend WithEvents lbComentario As Label
    Friend WithEvents barraDocumentos As FlowLayoutPanel
    Friend WithEvents btnAnadirDocumentos As Button
    Friend WithEvents btnQuitarDocumento As Button
    Friend WithEvents lbAyudaDocumentos As Label
    Friend WithEvents lbTituloDocumentos As Label
    Friend WithEvents tlpModificacion As TableLayoutPanel
    Friend WithEvents lbEfectoModif As Label
    Friend WithEvents dtEfectoModif As DateTimePicker
    Friend WithEvents lbTipoModif As Label
    Friend WithEvents cbTipoModificacion As ComboBox
    Friend WithEvents lbDescripcionModif As Label
    Friend WithEvents txtDescripcionModif As TextBox
    Friend WithEvents tlpBaja As TableLayoutPanel
    Friend WithEvents lbFechaBaja As Label
    Friend WithEvents dtBaja As DateTimePicker
    Friend WithEvents lbCausaBaja As Label
    Friend WithEvents cbCausaBaja As ComboBox
    Friend WithEvents lbVacaciones As Label
    Friend WithEvents udVacacionesPendientes As NumericUpDown
    Friend WithEvents tlpCondiciones As TableLayoutPanel
    Friend WithEvents lbTipo As Label
    Friend WithEvents cbTipo As ComboBox
    Friend WithEvents lbCausa As Label
    Friend WithEvents txtCausa As TextBox
    Friend WithEvents lbJornada As Label
    Friend WithEvents flJornada As FlowLayoutPanel
    Friend WithEvents cbJornada As ComboBox
    Friend WithEvents lbHoras As Label
    Friend WithEvents udHoras As NumericUpDown
    Friend WithEvents lbHorario As Label
    Friend WithEvents txtHorario As TextBox
    Friend WithEvents lbInicio As Label
    Friend WithEvents flFechas As FlowLayoutPanel
    Friend WithEvents dtInicio As DateTimePicker
    Friend WithEvents chFin As CheckBox
    Friend WithEvents dtFin As DateTimePicker
    Friend WithEvents lbPuesto As Label
    Friend WithEvents txtPuesto As TextBox
    Friend WithEvents lbCentro As Label
    Friend WithEvents txtCentro As TextBox
    Friend WithEvents lbSalario As Label
    Friend WithEvents flSalario As FlowLayoutPanel
    Friend WithEvents udSalario As NumericUpDown
    Friend WithEvents cbSalario As ComboBox
    Friend WithEvents lbEn As Label
    Friend WithEvents udPagas As NumericUpDown
    Friend WithEvents lbPagas As Label
    Friend WithEvents lbPrueba As Label
    Friend WithEvents txtPrueba As TextBox
    Friend WithEvents lbTituloCondiciones As Label
    Friend WithEvents tlpTrabajador As TableLayoutPanel
    Friend WithEvents lbObrero As Label
    Friend WithEvents cbObrero As ComboBox
    Friend WithEvents lbTrabajador As Label
    Friend WithEvents txtTrabajador As TextBox
    Friend WithEvents lbTituloTrabajador As Label
    Friend WithEvents barraEnviar As FlowLayoutPanel
    Friend WithEvents btnEnviar As Button
    Friend WithEvents btnCancelar As Button
    Friend WithEvents cabecera As CabeceraAsesoria
    Friend WithEvents colDocumento As ColumnHeader
    Friend WithEvents colCarpeta As ColumnHeader
    Friend WithEvents colTamano As ColumnHeader
End Class
