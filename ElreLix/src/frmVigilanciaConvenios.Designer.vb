<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVigilanciaConvenios
    Inherits System.Windows.Forms.Form

    'Form invalida a Dispose para limpiar la lista de componentes.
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
        grilla = New GrillaTabla()
        lbEstado = New Label()
        barraBusqueda = New FlowLayoutPanel()
        lbDesde = New Label()
        dtDesde = New DateTimePicker()
        lbHasta = New Label()
        dtHasta = New DateTimePicker()
        lbPalabras = New Label()
        txtClaves = New TextBox()
        btnBuscar = New Button()
        chPendientes = New CheckBox()
        btnAbrir = New Button()
        cabecera = New CabeceraAsesoria()
        barraBusqueda.SuspendLayout()
        SuspendLayout()
        ' 
        ' grilla
        ' 
        grilla.Dock = DockStyle.Fill
        grilla.Location = New Point(0, 0)
        grilla.Name = "grilla"
        grilla.Size = New Size(600, 300)
        grilla.TabIndex = 0
        ' 
        ' lbEstado
        ' 
        lbEstado.Dock = DockStyle.Bottom
        lbEstado.Name = "lbEstado"
        lbEstado.Padding = New Padding(6, 5, 0, 0)
        lbEstado.Size = New Size(900, 26)
        ' 
        ' barraBusqueda
        ' 
        barraBusqueda.Controls.Add(lbDesde)
        barraBusqueda.Controls.Add(dtDesde)
        barraBusqueda.Controls.Add(lbHasta)
        barraBusqueda.Controls.Add(dtHasta)
        barraBusqueda.Controls.Add(lbPalabras)
        barraBusqueda.Controls.Add(txtClaves)
        barraBusqueda.Controls.Add(btnBuscar)
        barraBusqueda.Controls.Add(chPendientes)
        barraBusqueda.Controls.Add(btnAbrir)
        barraBusqueda.BackColor = Color.White
        barraBusqueda.Dock = DockStyle.Top
        barraBusqueda.Name = "barraBusqueda"
        barraBusqueda.Padding = New Padding(6, 6, 6, 4)
        barraBusqueda.Size = New Size(900, 44)
        barraBusqueda.TabIndex = 1
        barraBusqueda.WrapContents = False
        ' 
        ' lbDesde
        ' 
        lbDesde.AutoSize = True
        lbDesde.Margin = New Padding(6, 9, 3, 0)
        lbDesde.Name = "lbDesde"
        lbDesde.Text = "Desde:"
        ' 
        ' dtDesde
        ' 
        dtDesde.Format = DateTimePickerFormat.[Short]
        dtDesde.Margin = New Padding(3, 6, 3, 0)
        dtDesde.Name = "dtDesde"
        dtDesde.Size = New Size(110, 23)
        dtDesde.TabIndex = 2
        ' 
        ' lbHasta
        ' 
        lbHasta.AutoSize = True
        lbHasta.Margin = New Padding(6, 9, 3, 0)
        lbHasta.Name = "lbHasta"
        lbHasta.Text = "Hasta:"
        ' 
        ' dtHasta
        ' 
        dtHasta.Format = DateTimePickerFormat.[Short]
        dtHasta.Margin = New Padding(3, 6, 3, 0)
        dtHasta.Name = "dtHasta"
        dtHasta.Size = New Size(110, 23)
        dtHasta.TabIndex = 3
        ' 
        ' lbPalabras
        ' 
        lbPalabras.AutoSize = True
        lbPalabras.Margin = New Padding(6, 9, 3, 0)
        lbPalabras.Name = "lbPalabras"
        lbPalabras.Text = "Palabras (separadas por ;):"
        ' 
        ' txtClaves
        ' 
        txtClaves.Margin = New Padding(3, 6, 3, 0)
        txtClaves.Name = "txtClaves"
        txtClaves.Size = New Size(330, 23)
        txtClaves.TabIndex = 4
        txtClaves.Text = "convenio colectivo; tablas salariales; revisión salarial"
        ' 
        ' btnBuscar
        ' 
        btnBuscar.BackColor = Color.White
        btnBuscar.Cursor = Cursors.Hand
        btnBuscar.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnBuscar.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnBuscar.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnBuscar.FlatStyle = FlatStyle.Flat
        btnBuscar.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnBuscar.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnBuscar.Margin = New Padding(3)
        btnBuscar.Name = "btnBuscar"
        btnBuscar.Size = New Size(140, 30)
        btnBuscar.TabIndex = 5
        btnBuscar.Text = "Buscar en el BOE"
        btnBuscar.UseVisualStyleBackColor = False
        ' 
        ' chPendientes
        ' 
        chPendientes.AutoSize = True
        chPendientes.CheckState = CheckState.Checked
        chPendientes.Checked = True
        chPendientes.Margin = New Padding(10, 8, 3, 0)
        chPendientes.Name = "chPendientes"
        chPendientes.TabIndex = 6
        chPendientes.Text = "Solo pendientes de revisar"
        chPendientes.UseVisualStyleBackColor = True
        ' 
        ' btnAbrir
        ' 
        btnAbrir.BackColor = Color.White
        btnAbrir.Cursor = Cursors.Hand
        btnAbrir.FlatAppearance.BorderColor = Color.FromArgb(CByte(205), CByte(213), CByte(224))
        btnAbrir.FlatAppearance.MouseDownBackColor = Color.FromArgb(CByte(190), CByte(210), CByte(235))
        btnAbrir.FlatAppearance.MouseOverBackColor = Color.FromArgb(CByte(214), CByte(228), CByte(245))
        btnAbrir.FlatStyle = FlatStyle.Flat
        btnAbrir.Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        btnAbrir.ForeColor = Color.FromArgb(CByte(38), CByte(58), CByte(85))
        btnAbrir.Margin = New Padding(3)
        btnAbrir.Name = "btnAbrir"
        btnAbrir.Size = New Size(70, 30)
        btnAbrir.TabIndex = 7
        btnAbrir.Text = "Abrir"
        btnAbrir.UseVisualStyleBackColor = False
        ' 
        ' cabecera
        ' 
        cabecera.Dock = DockStyle.Top
        cabecera.Icono = "boe"
        cabecera.Location = New Point(0, 0)
        cabecera.Name = "cabecera"
        cabecera.Size = New Size(900, 64)
        cabecera.Subtitulo = "Publicaciones de convenios y tablas salariales en el BOE"
        cabecera.Titulo = "Vigilancia de convenios (BOE)"
        ' 
        ' frmVigilanciaConvenios
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(grilla)
        Controls.Add(lbEstado)
        Controls.Add(barraBusqueda)
        Controls.Add(cabecera)
        BackColor = Color.FromArgb(CByte(246), CByte(248), CByte(251))
        ClientSize = New Size(1284, 681)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        MinimizeBox = False
        MinimumSize = New Size(760, 480)
        Name = "frmVigilanciaConvenios"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "ElreLix · Vigilancia de convenios (BOE)"
        barraBusqueda.ResumeLayout(False)
        barraBusqueda.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents grilla As GrillaTabla
    Friend WithEvents lbEstado As Label
    Friend WithEvents barraBusqueda As FlowLayoutPanel
    Friend WithEvents lbDesde As Label
    Friend WithEvents dtDesde As DateTimePicker
    Friend WithEvents lbHasta As Label
    Friend WithEvents dtHasta As DateTimePicker
    Friend WithEvents lbPalabras As Label
    Friend WithEvents txtClaves As TextBox
    Friend WithEvents btnBuscar As Button
    Friend WithEvents chPendientes As CheckBox
    Friend WithEvents btnAbrir As Button
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
