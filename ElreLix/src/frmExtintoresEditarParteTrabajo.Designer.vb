<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtintoresEditarParteTrabajo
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
        GroupBox2 = New GroupBox()
        txtNombreComercial = New ComboBox()
        GroupBox4 = New GroupBox()
        lbidcliente = New Label()
        lbCif = New Label()
        lbPoblacion = New Label()
        lbdireccion = New Label()
        lbCliente = New Label()
        btnBuscarCliente = New Button()
        txtCif = New TextBox()
        lbIdTarea = New Label()
        lbid = New Label()
        chBloqueo = New CheckBox()
        GroupBox3 = New GroupBox()
        txtObservaciones = New TextBox()
        GroupBox1 = New GroupBox()
        txtSerie = New TextBox()
        Label1 = New Label()
        Label3 = New Label()
        txtNumero = New TextBox()
        txtFecha = New TextBox()
        lbejercicio = New Label()
        ToolStrip1 = New ToolStrip()
        btnAñadir = New ToolStripButton()
        btnEliminar = New ToolStripButton()
        ToolStripSeparator1 = New ToolStripSeparator()
        btmImprimir = New ToolStripButton()
        btnGuardarPdf = New ToolStripButton()
        ToolStripSeparator2 = New ToolStripSeparator()
        Label2 = New Label()
        gb1 = New GroupBox()
        txtActividad = New ComboBox()
        Label15 = New Label()
        Label10 = New Label()
        sfdPdf = New SaveFileDialog()
        GroupBox2.SuspendLayout()
        GroupBox4.SuspendLayout()
        GroupBox3.SuspendLayout()
        GroupBox1.SuspendLayout()
        ToolStrip1.SuspendLayout()
        gb1.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(txtNombreComercial)
        GroupBox2.Controls.Add(GroupBox4)
        GroupBox2.Controls.Add(btnBuscarCliente)
        GroupBox2.Controls.Add(txtCif)
        GroupBox2.Location = New Point(8, 128)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(821, 122)
        GroupBox2.TabIndex = 70
        GroupBox2.TabStop = False
        ' 
        ' txtNombreComercial
        ' 
        txtNombreComercial.DropDownStyle = ComboBoxStyle.DropDownList
        txtNombreComercial.FormattingEnabled = True
        txtNombreComercial.Items.AddRange(New [Object]() {"EFECTIVO", "DOMICILIACION", "TRANSFERENCIA", "PAGARE", "CHEQUE"})
        txtNombreComercial.Location = New Point(119, 17)
        txtNombreComercial.Name = "txtNombreComercial"
        txtNombreComercial.Size = New Size(421, 21)
        txtNombreComercial.TabIndex = 51
        ' 
        ' GroupBox4
        ' 
        GroupBox4.Controls.Add(lbidcliente)
        GroupBox4.Controls.Add(lbCif)
        GroupBox4.Controls.Add(lbPoblacion)
        GroupBox4.Controls.Add(lbdireccion)
        GroupBox4.Controls.Add(lbCliente)
        GroupBox4.Location = New Point(549, 8)
        GroupBox4.Name = "GroupBox4"
        GroupBox4.Size = New Size(264, 107)
        GroupBox4.TabIndex = 49
        GroupBox4.TabStop = False
        GroupBox4.Text = "Datos de Cliente"
        ' 
        ' lbidcliente
        ' 
        lbidcliente.BorderStyle = BorderStyle.FixedSingle
        lbidcliente.Location = New Point(226, 81)
        lbidcliente.Name = "lbidcliente"
        lbidcliente.Size = New Size(27, 15)
        lbidcliente.TabIndex = 2
        lbidcliente.Visible = False
        ' 
        ' lbCif
        ' 
        lbCif.Location = New Point(13, 71)
        lbCif.Name = "lbCif"
        lbCif.Size = New Size(240, 15)
        lbCif.TabIndex = 2
        ' 
        ' lbPoblacion
        ' 
        lbPoblacion.Location = New Point(13, 56)
        lbPoblacion.Name = "lbPoblacion"
        lbPoblacion.Size = New Size(240, 15)
        lbPoblacion.TabIndex = 2
        ' 
        ' lbdireccion
        ' 
        lbdireccion.Location = New Point(13, 41)
        lbdireccion.Name = "lbdireccion"
        lbdireccion.Size = New Size(240, 15)
        lbdireccion.TabIndex = 2
        ' 
        ' lbCliente
        ' 
        lbCliente.Location = New Point(13, 26)
        lbCliente.Name = "lbCliente"
        lbCliente.Size = New Size(240, 15)
        lbCliente.TabIndex = 2
        ' 
        ' btnBuscarCliente
        ' 
        btnBuscarCliente.BackColor = SystemColors.Control
        btnBuscarCliente.Image = My.Resources.Resources.edit_find_51
        btnBuscarCliente.Location = New Point(93, 17)
        btnBuscarCliente.Name = "btnBuscarCliente"
        btnBuscarCliente.Size = New Size(22, 22)
        btnBuscarCliente.TabIndex = 48
        btnBuscarCliente.UseVisualStyleBackColor = False
        ' 
        ' txtCif
        ' 
        txtCif.Location = New Point(7, 18)
        txtCif.Name = "txtCif"
        txtCif.Size = New Size(95, 20)
        txtCif.TabIndex = 47
        ' 
        ' lbIdTarea
        ' 
        lbIdTarea.BorderStyle = BorderStyle.FixedSingle
        lbIdTarea.Location = New Point(638, 32)
        lbIdTarea.Name = "lbIdTarea"
        lbIdTarea.Size = New Size(27, 15)
        lbIdTarea.TabIndex = 63
        lbIdTarea.Text = "0"
        lbIdTarea.Visible = False
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(568, 32)
        lbid.Name = "lbid"
        lbid.Size = New Size(27, 15)
        lbid.TabIndex = 64
        lbid.Visible = False
        ' 
        ' chBloqueo
        ' 
        chBloqueo.AutoSize = True
        chBloqueo.ForeColor = Color.Red
        chBloqueo.Location = New Point(11, 503)
        chBloqueo.Name = "chBloqueo"
        chBloqueo.Size = New Size(65, 17)
        chBloqueo.TabIndex = 68
        chBloqueo.Text = "Bloqueo"
        chBloqueo.UseVisualStyleBackColor = True
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(txtObservaciones)
        GroupBox3.Location = New Point(8, 246)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New Size(821, 278)
        GroupBox3.TabIndex = 65
        GroupBox3.TabStop = False
        ' 
        ' txtObservaciones
        ' 
        txtObservaciones.Location = New Point(7, 15)
        txtObservaciones.Multiline = True
        txtObservaciones.Name = "txtObservaciones"
        txtObservaciones.Size = New Size(808, 257)
        txtObservaciones.TabIndex = 0
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(txtSerie)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(txtNumero)
        GroupBox1.Controls.Add(txtFecha)
        GroupBox1.Controls.Add(lbejercicio)
        GroupBox1.Location = New Point(8, 88)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(821, 40)
        GroupBox1.TabIndex = 67
        GroupBox1.TabStop = False
        ' 
        ' txtSerie
        ' 
        txtSerie.Location = New Point(162, 14)
        txtSerie.Name = "txtSerie"
        txtSerie.Size = New Size(43, 20)
        txtSerie.TabIndex = 10
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(12, 17)
        Label1.Name = "Label1"
        Label1.Size = New Size(76, 13)
        Label1.TabIndex = 9
        Label1.Text = "Numero/Serie:"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(696, 17)
        Label3.Name = "Label3"
        Label3.Size = New Size(40, 13)
        Label3.TabIndex = 9
        Label3.Text = "Fecha:"
        ' 
        ' txtNumero
        ' 
        txtNumero.Location = New Point(92, 14)
        txtNumero.Name = "txtNumero"
        txtNumero.Size = New Size(67, 20)
        txtNumero.TabIndex = 8
        txtNumero.Text = "1"
        txtNumero.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtFecha
        ' 
        txtFecha.Location = New Point(736, 14)
        txtFecha.Name = "txtFecha"
        txtFecha.Size = New Size(35, 20)
        txtFecha.TabIndex = 8
        ' 
        ' lbejercicio
        ' 
        lbejercicio.AutoSize = True
        lbejercicio.Location = New Point(769, 17)
        lbejercicio.Name = "lbejercicio"
        lbejercicio.Size = New Size(0, 13)
        lbejercicio.TabIndex = 7
        ' 
        ' ToolStrip1
        ' 
        ToolStrip1.Items.AddRange(New ToolStripItem() {btnAñadir, btnEliminar, ToolStripSeparator1, btmImprimir, btnGuardarPdf, ToolStripSeparator2})
        ToolStrip1.Location = New Point(0, 0)
        ToolStrip1.Name = "ToolStrip1"
        ToolStrip1.Size = New Size(835, 25)
        ToolStrip1.TabIndex = 66
        ToolStrip1.Text = "ToolStrip1"
        ' 
        ' btnAñadir
        ' 
        btnAñadir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnAñadir.Image = My.Resources.Resources.list_add
        btnAñadir.ImageTransparentColor = Color.Magenta
        btnAñadir.Name = "btnAñadir"
        btnAñadir.Size = New Size(23, 22)
        btnAñadir.Text = "Nueva factura"
        ' 
        ' btnEliminar
        ' 
        btnEliminar.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnEliminar.Image = My.Resources.Resources.dialog_close_2
        btnEliminar.ImageTransparentColor = Color.Magenta
        btnEliminar.Name = "btnEliminar"
        btnEliminar.Size = New Size(23, 22)
        btnEliminar.Text = "Eliminar factura"
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New Size(6, 25)
        ' 
        ' btmImprimir
        ' 
        btmImprimir.DisplayStyle = ToolStripItemDisplayStyle.Image
        btmImprimir.Image = My.Resources.Resources.document_print_4
        btmImprimir.ImageTransparentColor = Color.Magenta
        btmImprimir.Name = "btmImprimir"
        btmImprimir.Size = New Size(23, 22)
        btmImprimir.Text = "Imprimir"
        ' 
        ' btnGuardarPdf
        ' 
        btnGuardarPdf.DisplayStyle = ToolStripItemDisplayStyle.Image
        btnGuardarPdf.Image = My.Resources.Resources.application_pdf_2
        btnGuardarPdf.ImageTransparentColor = Color.Magenta
        btnGuardarPdf.Name = "btnGuardarPdf"
        btnGuardarPdf.Size = New Size(23, 22)
        btnGuardarPdf.Text = "Guardar en PDF"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New Size(6, 25)
        ' 
        ' Label2
        ' 
        Label2.BackColor = Color.Blue
        Label2.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.ForeColor = Color.White
        Label2.Location = New Point(5, 30)
        Label2.Name = "Label2"
        Label2.Size = New Size(824, 16)
        Label2.TabIndex = 69
        Label2.Text = "Parte de trabajo"
        Label2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' gb1
        ' 
        gb1.Controls.Add(txtActividad)
        gb1.Controls.Add(Label15)
        gb1.Location = New Point(8, 48)
        gb1.Name = "gb1"
        gb1.Size = New Size(821, 40)
        gb1.TabIndex = 78
        gb1.TabStop = False
        ' 
        ' txtActividad
        ' 
        txtActividad.BackColor = Color.FromArgb(CByte(128), CByte(255), CByte(128))
        txtActividad.DropDownStyle = ComboBoxStyle.DropDownList
        txtActividad.FlatStyle = FlatStyle.Flat
        txtActividad.FormattingEnabled = True
        txtActividad.Location = New Point(63, 13)
        txtActividad.Name = "txtActividad"
        txtActividad.Size = New Size(750, 21)
        txtActividad.TabIndex = 95
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Location = New Point(9, 16)
        Label15.Name = "Label15"
        Label15.Size = New Size(54, 13)
        Label15.TabIndex = 94
        Label15.Text = "Actividad:"
        ' 
        ' Label10
        ' 
        Label10.BorderStyle = BorderStyle.FixedSingle
        Label10.Location = New Point(308, 32)
        Label10.Name = "Label10"
        Label10.Size = New Size(61, 15)
        Label10.TabIndex = 2
        Label10.Visible = False
        ' 
        ' frmExtintoresEditarParteTrabajo
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(835, 531)
        Controls.Add(gb1)
        Controls.Add(GroupBox2)
        Controls.Add(Label10)
        Controls.Add(lbIdTarea)
        Controls.Add(lbid)
        Controls.Add(chBloqueo)
        Controls.Add(GroupBox3)
        Controls.Add(GroupBox1)
        Controls.Add(ToolStrip1)
        Controls.Add(Label2)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmExtintoresEditarParteTrabajo"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Parte de Trabajo"
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        GroupBox4.ResumeLayout(False)
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ToolStrip1.ResumeLayout(False)
        ToolStrip1.PerformLayout()
        gb1.ResumeLayout(False)
        gb1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtNombreComercial As ComboBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents lbidcliente As Label
    Friend WithEvents lbCif As Label
    Friend WithEvents lbPoblacion As Label
    Friend WithEvents lbdireccion As Label
    Friend WithEvents lbCliente As Label
    Friend WithEvents btnBuscarCliente As Button
    Friend WithEvents txtCif As TextBox
    Friend WithEvents lbIdTarea As Label
    Friend WithEvents lbid As Label
    Friend WithEvents chBloqueo As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtObservaciones As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtSerie As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtNumero As TextBox
    Friend WithEvents txtFecha As TextBox
    Friend WithEvents lbejercicio As Label
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents btnAñadir As ToolStripButton
    Friend WithEvents btnEliminar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btmImprimir As ToolStripButton
    Friend WithEvents btnGuardarPdf As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents Label2 As Label
    Friend WithEvents gb1 As GroupBox
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents sfdPdf As SaveFileDialog
End Class
