<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarTemporadasPrecios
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
        Me.pnEditar = New System.Windows.Forms.GroupBox
        Me.txtFechaFin = New System.Windows.Forms.TextBox
        Me.txtFechaInicio = New System.Windows.Forms.TextBox
        Me.lbtipoIva = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtIva = New System.Windows.Forms.ComboBox
        Me.txtTemporada = New System.Windows.Forms.ComboBox
        Me.lbId = New System.Windows.Forms.Label
        Me.txtPrecio = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtPrecioPc = New System.Windows.Forms.TextBox
        Me.txtPrecioMp = New System.Windows.Forms.TextBox
        Me.txtPrecioAd = New System.Windows.Forms.TextBox
        Me.PrecioPc = New System.Windows.Forms.Label
        Me.PrecioMp = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.lbTipo = New System.Windows.Forms.Label
        Me.lbIdTipo = New System.Windows.Forms.Label
        Me.pnEditar.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnEditar
        '
        Me.pnEditar.Controls.Add(Me.txtFechaFin)
        Me.pnEditar.Controls.Add(Me.txtFechaInicio)
        Me.pnEditar.Controls.Add(Me.lbtipoIva)
        Me.pnEditar.Controls.Add(Me.Label10)
        Me.pnEditar.Controls.Add(Me.txtIva)
        Me.pnEditar.Controls.Add(Me.txtTemporada)
        Me.pnEditar.Controls.Add(Me.lbId)
        Me.pnEditar.Controls.Add(Me.txtPrecio)
        Me.pnEditar.Controls.Add(Me.Label4)
        Me.pnEditar.Controls.Add(Me.Label3)
        Me.pnEditar.Controls.Add(Me.Label2)
        Me.pnEditar.Controls.Add(Me.Label1)
        Me.pnEditar.Location = New System.Drawing.Point(7, 33)
        Me.pnEditar.Name = "pnEditar"
        Me.pnEditar.Size = New System.Drawing.Size(636, 74)
        Me.pnEditar.TabIndex = 0
        Me.pnEditar.TabStop = False
        Me.pnEditar.Text = "Temporada"
        '
        'txtFechaFin
        '
        Me.txtFechaFin.Location = New System.Drawing.Point(381, 44)
        Me.txtFechaFin.Name = "txtFechaFin"
        Me.txtFechaFin.Size = New System.Drawing.Size(85, 20)
        Me.txtFechaFin.TabIndex = 70
        '
        'txtFechaInicio
        '
        Me.txtFechaInicio.Location = New System.Drawing.Point(293, 44)
        Me.txtFechaInicio.Name = "txtFechaInicio"
        Me.txtFechaInicio.Size = New System.Drawing.Size(82, 20)
        Me.txtFechaInicio.TabIndex = 70
        '
        'lbtipoIva
        '
        Me.lbtipoIva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbtipoIva.Location = New System.Drawing.Point(537, 15)
        Me.lbtipoIva.Name = "lbtipoIva"
        Me.lbtipoIva.Size = New System.Drawing.Size(69, 13)
        Me.lbtipoIva.TabIndex = 69
        Me.lbtipoIva.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(557, 27)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 67
        Me.Label10.Text = "IVA:"
        '
        'txtIva
        '
        Me.txtIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtIva.FormattingEnabled = True
        Me.txtIva.Location = New System.Drawing.Point(562, 43)
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(67, 21)
        Me.txtIva.TabIndex = 68
        '
        'txtTemporada
        '
        Me.txtTemporada.FormattingEnabled = True
        Me.txtTemporada.Items.AddRange(New Object() {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre", "Noches en temporada alta", "Noches en temporada media", "Noches en temporada baja"})
        Me.txtTemporada.Location = New System.Drawing.Point(9, 44)
        Me.txtTemporada.Name = "txtTemporada"
        Me.txtTemporada.Size = New System.Drawing.Size(278, 21)
        Me.txtTemporada.TabIndex = 0
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(157, 0)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(35, 20)
        Me.lbId.TabIndex = 66
        Me.lbId.Visible = False
        '
        'txtPrecio
        '
        Me.txtPrecio.Location = New System.Drawing.Point(472, 44)
        Me.txtPrecio.Name = "txtPrecio"
        Me.txtPrecio.Size = New System.Drawing.Size(84, 20)
        Me.txtPrecio.TabIndex = 0
        Me.txtPrecio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(469, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Precio:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(378, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Fecha fin"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(290, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Fecha inicio"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Nombre"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtPrecioPc)
        Me.GroupBox2.Controls.Add(Me.txtPrecioMp)
        Me.GroupBox2.Controls.Add(Me.txtPrecioAd)
        Me.GroupBox2.Controls.Add(Me.PrecioPc)
        Me.GroupBox2.Controls.Add(Me.PrecioMp)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 108)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(636, 97)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Incrementos de regimen"
        '
        'txtPrecioPc
        '
        Me.txtPrecioPc.Location = New System.Drawing.Point(169, 67)
        Me.txtPrecioPc.Name = "txtPrecioPc"
        Me.txtPrecioPc.Size = New System.Drawing.Size(84, 20)
        Me.txtPrecioPc.TabIndex = 3
        Me.txtPrecioPc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioMp
        '
        Me.txtPrecioMp.Location = New System.Drawing.Point(169, 41)
        Me.txtPrecioMp.Name = "txtPrecioMp"
        Me.txtPrecioMp.Size = New System.Drawing.Size(84, 20)
        Me.txtPrecioMp.TabIndex = 2
        Me.txtPrecioMp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPrecioAd
        '
        Me.txtPrecioAd.Location = New System.Drawing.Point(169, 15)
        Me.txtPrecioAd.Name = "txtPrecioAd"
        Me.txtPrecioAd.Size = New System.Drawing.Size(84, 20)
        Me.txtPrecioAd.TabIndex = 1
        Me.txtPrecioAd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PrecioPc
        '
        Me.PrecioPc.AutoSize = True
        Me.PrecioPc.Location = New System.Drawing.Point(18, 70)
        Me.PrecioPc.Name = "PrecioPc"
        Me.PrecioPc.Size = New System.Drawing.Size(118, 13)
        Me.PrecioPc.TabIndex = 0
        Me.PrecioPc.Text = "(PC) Pension Completa:"
        '
        'PrecioMp
        '
        Me.PrecioMp.AutoSize = True
        Me.PrecioMp.Location = New System.Drawing.Point(18, 48)
        Me.PrecioMp.Name = "PrecioMp"
        Me.PrecioMp.Size = New System.Drawing.Size(105, 13)
        Me.PrecioMp.TabIndex = 0
        Me.PrecioMp.Text = "(MP) Media Pensión:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(145, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "(AD) Alojamiento y desayuno:"
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept1
        Me.btnAceptar.Location = New System.Drawing.Point(620, 181)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'lbTipo
        '
        Me.lbTipo.BackColor = System.Drawing.Color.Blue
        Me.lbTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipo.ForeColor = System.Drawing.Color.White
        Me.lbTipo.Location = New System.Drawing.Point(11, 8)
        Me.lbTipo.Name = "lbTipo"
        Me.lbTipo.Size = New System.Drawing.Size(632, 22)
        Me.lbTipo.TabIndex = 67
        Me.lbTipo.Text = "Tipo"
        Me.lbTipo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbIdTipo
        '
        Me.lbIdTipo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdTipo.Location = New System.Drawing.Point(31, 9)
        Me.lbIdTipo.Name = "lbIdTipo"
        Me.lbIdTipo.Size = New System.Drawing.Size(35, 20)
        Me.lbIdTipo.TabIndex = 66
        Me.lbIdTipo.Visible = False
        '
        'frmEditarTemporadasPrecios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(647, 217)
        Me.Controls.Add(Me.lbIdTipo)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.pnEditar)
        Me.Controls.Add(Me.lbTipo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarTemporadasPrecios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.pnEditar.ResumeLayout(False)
        Me.pnEditar.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnEditar As System.Windows.Forms.GroupBox
    Friend WithEvents txtTemporada As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPrecio As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPrecioMp As System.Windows.Forms.TextBox
    Friend WithEvents txtPrecioAd As System.Windows.Forms.TextBox
    Friend WithEvents PrecioMp As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PrecioPc As System.Windows.Forms.Label
    Friend WithEvents txtPrecioPc As System.Windows.Forms.TextBox
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents lbId As System.Windows.Forms.Label
    Friend WithEvents lbTipo As System.Windows.Forms.Label
    Friend WithEvents lbIdTipo As System.Windows.Forms.Label
    Friend WithEvents lbtipoIva As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtIva As System.Windows.Forms.ComboBox
    Friend WithEvents txtFechaFin As System.Windows.Forms.TextBox
    Friend WithEvents txtFechaInicio As System.Windows.Forms.TextBox
End Class
