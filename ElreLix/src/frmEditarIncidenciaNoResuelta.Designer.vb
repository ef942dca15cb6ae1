<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarIncidenciaNoResuelta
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
        Me.lbFecha = New System.Windows.Forms.Label()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.lbIdApunte = New System.Windows.Forms.Label()
        Me.txtMotivos = New System.Windows.Forms.TextBox()
        Me.lbDestino = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbFecha
        '
        Me.lbFecha.BackColor = System.Drawing.Color.Black
        Me.lbFecha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFecha.ForeColor = System.Drawing.Color.White
        Me.lbFecha.Location = New System.Drawing.Point(3, 4)
        Me.lbFecha.Name = "lbFecha"
        Me.lbFecha.Size = New System.Drawing.Size(620, 16)
        Me.lbFecha.TabIndex = 69
        Me.lbFecha.Text = "Motivación incidencia no resuelta"
        Me.lbFecha.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = Global.ElreLix.My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(598, 29)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(29, 29)
        Me.btnAceptar.TabIndex = 120
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'lbIdApunte
        '
        Me.lbIdApunte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbIdApunte.Location = New System.Drawing.Point(12, 5)
        Me.lbIdApunte.Name = "lbIdApunte"
        Me.lbIdApunte.Size = New System.Drawing.Size(62, 13)
        Me.lbIdApunte.TabIndex = 121
        Me.lbIdApunte.Visible = False
        '
        'txtMotivos
        '
        Me.txtMotivos.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtMotivos.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtMotivos.Location = New System.Drawing.Point(4, 23)
        Me.txtMotivos.Name = "txtMotivos"
        Me.txtMotivos.Size = New System.Drawing.Size(619, 20)
        Me.txtMotivos.TabIndex = 0
        '
        'lbDestino
        '
        Me.lbDestino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbDestino.Location = New System.Drawing.Point(6, 35)
        Me.lbDestino.Name = "lbDestino"
        Me.lbDestino.Size = New System.Drawing.Size(139, 19)
        Me.lbDestino.TabIndex = 123
        Me.lbDestino.Visible = False
        '
        'frmEditarIncidenciaNoResuelta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(630, 60)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lbDestino)
        Me.Controls.Add(Me.txtMotivos)
        Me.Controls.Add(Me.lbIdApunte)
        Me.Controls.Add(Me.lbFecha)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarIncidenciaNoResuelta"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editar incidencia no resuelta"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbFecha As Label
    Friend WithEvents btnAceptar As Button
    Friend WithEvents lbIdApunte As Label
    Friend WithEvents txtMotivos As TextBox
    Friend WithEvents lbDestino As Label
End Class
