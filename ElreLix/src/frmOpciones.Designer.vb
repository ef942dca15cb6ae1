<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpciones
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
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnBuscarRuta = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRutaFichero = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtOpcionesPdf = New System.Windows.Forms.ComboBox()
        Me.chSeparadorMiles = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(531, 74)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 58
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'btnBuscarRuta
        '
        Me.btnBuscarRuta.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarRuta.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarRuta.Location = New System.Drawing.Point(538, 41)
        Me.btnBuscarRuta.Name = "btnBuscarRuta"
        Me.btnBuscarRuta.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarRuta.TabIndex = 61
        Me.btnBuscarRuta.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 13)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "Ruta de ficheros locales:"
        '
        'txtRutaFichero
        '
        Me.txtRutaFichero.Location = New System.Drawing.Point(144, 42)
        Me.txtRutaFichero.Name = "txtRutaFichero"
        Me.txtRutaFichero.Size = New System.Drawing.Size(398, 20)
        Me.txtRutaFichero.TabIndex = 59
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(10, 15)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(129, 13)
        Me.Label29.TabIndex = 63
        Me.Label29.Text = "Accion para archivos Pdf:"
        '
        'txtOpcionesPdf
        '
        Me.txtOpcionesPdf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtOpcionesPdf.FormattingEnabled = True
        Me.txtOpcionesPdf.Items.AddRange(New Object() {"Guardar", "Abrir"})
        Me.txtOpcionesPdf.Location = New System.Drawing.Point(144, 12)
        Me.txtOpcionesPdf.Name = "txtOpcionesPdf"
        Me.txtOpcionesPdf.Size = New System.Drawing.Size(144, 21)
        Me.txtOpcionesPdf.TabIndex = 62
        '
        'chSeparadorMiles
        '
        Me.chSeparadorMiles.AutoSize = True
        Me.chSeparadorMiles.Location = New System.Drawing.Point(16, 74)
        Me.chSeparadorMiles.Name = "chSeparadorMiles"
        Me.chSeparadorMiles.Size = New System.Drawing.Size(400, 17)
        Me.chSeparadorMiles.TabIndex = 64
        Me.chSeparadorMiles.Text = "Establecer separador de decimal como punto (Necesario reiniciar la aplicación)."
        Me.chSeparadorMiles.UseVisualStyleBackColor = True
        '
        'frmOpciones
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(563, 109)
        Me.Controls.Add(Me.chSeparadorMiles)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.txtOpcionesPdf)
        Me.Controls.Add(Me.btnBuscarRuta)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRutaFichero)
        Me.Controls.Add(Me.btnAceptar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmOpciones"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Opciones"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnAceptar As Button
    Friend WithEvents btnBuscarRuta As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtRutaFichero As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents txtOpcionesPdf As ComboBox
    Friend WithEvents chSeparadorMiles As CheckBox
End Class
