<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarPublicacion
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtconcepto = New System.Windows.Forms.TextBox()
        Me.pbImagen = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chPublicado = New System.Windows.Forms.CheckBox()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.btnBuscarImagen = New System.Windows.Forms.Button()
        Me.lbId = New System.Windows.Forms.Label()
        Me.lbRutaImagen = New System.Windows.Forms.Label()
        Me.ofdBuscarImagen = New System.Windows.Forms.OpenFileDialog()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUrl = New System.Windows.Forms.TextBox()
        Me.chVisibleTodos = New System.Windows.Forms.CheckBox()
        Me.btnBuscarPdf = New System.Windows.Forms.Button()
        Me.ofdPdf = New System.Windows.Forms.OpenFileDialog()
        Me.txtCategoria = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.pbImagen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Concepto:"
        '
        'txtconcepto
        '
        Me.txtconcepto.Location = New System.Drawing.Point(84, 39)
        Me.txtconcepto.Name = "txtconcepto"
        Me.txtconcepto.Size = New System.Drawing.Size(367, 20)
        Me.txtconcepto.TabIndex = 1
        '
        'pbImagen
        '
        Me.pbImagen.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.pbImagen.Location = New System.Drawing.Point(84, 65)
        Me.pbImagen.Name = "pbImagen"
        Me.pbImagen.Size = New System.Drawing.Size(367, 294)
        Me.pbImagen.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbImagen.TabIndex = 2
        Me.pbImagen.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Imagen:"
        '
        'chPublicado
        '
        Me.chPublicado.AutoSize = True
        Me.chPublicado.Checked = True
        Me.chPublicado.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chPublicado.Location = New System.Drawing.Point(84, 391)
        Me.chPublicado.Name = "chPublicado"
        Me.chPublicado.Size = New System.Drawing.Size(73, 17)
        Me.chPublicado.TabIndex = 3
        Me.chPublicado.Text = "Publicado"
        Me.chPublicado.UseVisualStyleBackColor = True
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(424, 388)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 4
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'btnBuscarImagen
        '
        Me.btnBuscarImagen.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarImagen.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarImagen.Location = New System.Drawing.Point(432, 64)
        Me.btnBuscarImagen.Name = "btnBuscarImagen"
        Me.btnBuscarImagen.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarImagen.TabIndex = 28
        Me.btnBuscarImagen.UseVisualStyleBackColor = False
        '
        'lbId
        '
        Me.lbId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbId.Location = New System.Drawing.Point(378, 12)
        Me.lbId.Name = "lbId"
        Me.lbId.Size = New System.Drawing.Size(56, 13)
        Me.lbId.TabIndex = 0
        Me.lbId.Visible = False
        '
        'lbRutaImagen
        '
        Me.lbRutaImagen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRutaImagen.Location = New System.Drawing.Point(84, 345)
        Me.lbRutaImagen.Name = "lbRutaImagen"
        Me.lbRutaImagen.Size = New System.Drawing.Size(367, 13)
        Me.lbRutaImagen.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 368)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "URL/Pdf:"
        '
        'txtUrl
        '
        Me.txtUrl.Location = New System.Drawing.Point(84, 365)
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(350, 20)
        Me.txtUrl.TabIndex = 1
        '
        'chVisibleTodos
        '
        Me.chVisibleTodos.AutoSize = True
        Me.chVisibleTodos.Location = New System.Drawing.Point(237, 391)
        Me.chVisibleTodos.Name = "chVisibleTodos"
        Me.chVisibleTodos.Size = New System.Drawing.Size(109, 17)
        Me.chVisibleTodos.TabIndex = 3
        Me.chVisibleTodos.Text = "Visible para todos"
        Me.chVisibleTodos.UseVisualStyleBackColor = True
        '
        'btnBuscarPdf
        '
        Me.btnBuscarPdf.BackColor = System.Drawing.SystemColors.Control
        Me.btnBuscarPdf.Image = My.Resources.Resources.edit_find_51
        Me.btnBuscarPdf.Location = New System.Drawing.Point(431, 364)
        Me.btnBuscarPdf.Name = "btnBuscarPdf"
        Me.btnBuscarPdf.Size = New System.Drawing.Size(20, 20)
        Me.btnBuscarPdf.TabIndex = 28
        Me.btnBuscarPdf.UseVisualStyleBackColor = False
        '
        'txtCategoria
        '
        Me.txtCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtCategoria.FormattingEnabled = True
        Me.txtCategoria.Items.AddRange(New Object() {"Subvención", "Oferta"})
        Me.txtCategoria.Location = New System.Drawing.Point(84, 12)
        Me.txtCategoria.Name = "txtCategoria"
        Me.txtCategoria.Size = New System.Drawing.Size(193, 21)
        Me.txtCategoria.TabIndex = 29
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Categoria:"
        '
        'frmEditarPublicacion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(456, 418)
        Me.Controls.Add(Me.txtCategoria)
        Me.Controls.Add(Me.btnBuscarPdf)
        Me.Controls.Add(Me.btnBuscarImagen)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.chVisibleTodos)
        Me.Controls.Add(Me.chPublicado)
        Me.Controls.Add(Me.txtUrl)
        Me.Controls.Add(Me.txtconcepto)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbRutaImagen)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbId)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbImagen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmEditarPublicacion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Publicacion"
        CType(Me.pbImagen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtconcepto As TextBox
    Friend WithEvents pbImagen As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents chPublicado As CheckBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents btnBuscarImagen As Button
    Friend WithEvents lbId As Label
    Friend WithEvents lbRutaImagen As Label
    Friend WithEvents ofdBuscarImagen As OpenFileDialog
    Friend WithEvents Label3 As Label
    Friend WithEvents txtUrl As TextBox
    Friend WithEvents chVisibleTodos As CheckBox
    Friend WithEvents btnBuscarPdf As Button
    Friend WithEvents ofdPdf As OpenFileDialog
    Friend WithEvents txtCategoria As ComboBox
    Friend WithEvents Label4 As Label
End Class
