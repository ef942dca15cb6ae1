<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMotivosExencionIva
    Inherits System.Windows.Forms.Form

    'Descartar reemplazos de formulario para limpiar la lista de componentes.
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
        lvListado = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        txtMencion = New TextBox()
        btnAceptar = New Button()
        lbid = New Label()
        lbDestino = New Label()
        SuspendLayout()
        ' 
        ' lvListado
        ' 
        lvListado.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader4, ColumnHeader2, ColumnHeader3})
        lvListado.FullRowSelect = True
        lvListado.GridLines = True
        lvListado.HideSelection = False
        lvListado.Location = New Point(5, 5)
        lvListado.Name = "lvListado"
        lvListado.Size = New Size(855, 181)
        lvListado.TabIndex = 52
        lvListado.UseCompatibleStateImageBehavior = False
        lvListado.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = ""
        ColumnHeader1.Width = 0
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "Motivo"
        ColumnHeader4.Width = 250
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Descripción"
        ColumnHeader2.Width = 600
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "mencion"
        ColumnHeader3.Width = 0
        ' 
        ' txtMencion
        ' 
        txtMencion.Location = New Point(5, 192)
        txtMencion.Multiline = True
        txtMencion.Name = "txtMencion"
        txtMencion.Size = New Size(855, 27)
        txtMencion.TabIndex = 54
        ' 
        ' btnAceptar
        ' 
        btnAceptar.BackColor = SystemColors.Control
        btnAceptar.Image = My.Resources.Resources.dialog_accept
        btnAceptar.Location = New Point(833, 225)
        btnAceptar.Name = "btnAceptar"
        btnAceptar.Size = New Size(27, 27)
        btnAceptar.TabIndex = 55
        btnAceptar.UseVisualStyleBackColor = False
        ' 
        ' lbid
        ' 
        lbid.BorderStyle = BorderStyle.FixedSingle
        lbid.Location = New Point(5, 225)
        lbid.Name = "lbid"
        lbid.Size = New Size(40, 19)
        lbid.TabIndex = 56
        lbid.Text = "0"
        lbid.Visible = False
        ' 
        ' lbDestino
        ' 
        lbDestino.BorderStyle = BorderStyle.FixedSingle
        lbDestino.Location = New Point(83, 225)
        lbDestino.Name = "lbDestino"
        lbDestino.Size = New Size(166, 19)
        lbDestino.TabIndex = 56
        lbDestino.Visible = False
        ' 
        ' frmMotivosExencionIva
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(868, 258)
        Controls.Add(lbDestino)
        Controls.Add(lbid)
        Controls.Add(btnAceptar)
        Controls.Add(txtMencion)
        Controls.Add(lvListado)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmMotivosExencionIva"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Motivos de exencion de Iva"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents txtMencion As TextBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents lbid As Label
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents lbDestino As Label
End Class
