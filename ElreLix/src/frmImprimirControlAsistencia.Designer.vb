<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImprimirControlAsistencia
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
        txtFecha = New TextBox()
        Label1 = New Label()
        Label2 = New Label()
        txtJornada = New ComboBox()
        btnImprimir = New Button()
        lbidGrupo = New Label()
        Label3 = New Label()
        txtDocente = New ComboBox()
        SuspendLayout()
        ' 
        ' txtFecha
        ' 
        txtFecha.Location = New Point(62, 20)
        txtFecha.Name = "txtFecha"
        txtFecha.Size = New Size(84, 20)
        txtFecha.TabIndex = 0
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(16, 23)
        Label1.Name = "Label1"
        Label1.Size = New Size(40, 13)
        Label1.TabIndex = 1
        Label1.Text = "Fecha:"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(168, 23)
        Label2.Name = "Label2"
        Label2.Size = New Size(48, 13)
        Label2.TabIndex = 1
        Label2.Text = "Jornada:"
        ' 
        ' txtJornada
        ' 
        txtJornada.DropDownStyle = ComboBoxStyle.DropDownList
        txtJornada.FormattingEnabled = True
        txtJornada.Location = New Point(222, 20)
        txtJornada.Name = "txtJornada"
        txtJornada.Size = New Size(187, 21)
        txtJornada.TabIndex = 2
        ' 
        ' btnImprimir
        ' 
        btnImprimir.Image = My.Resources.Resources.document_print_4
        btnImprimir.ImageAlign = ContentAlignment.MiddleLeft
        btnImprimir.Location = New Point(327, 74)
        btnImprimir.Name = "btnImprimir"
        btnImprimir.Padding = New Padding(5, 0, 0, 0)
        btnImprimir.Size = New Size(82, 31)
        btnImprimir.TabIndex = 3
        btnImprimir.Text = "Imprimir"
        btnImprimir.TextAlign = ContentAlignment.MiddleRight
        btnImprimir.UseVisualStyleBackColor = True
        ' 
        ' lbidGrupo
        ' 
        lbidGrupo.BorderStyle = BorderStyle.FixedSingle
        lbidGrupo.Location = New Point(171, -2)
        lbidGrupo.Name = "lbidGrupo"
        lbidGrupo.Size = New Size(27, 15)
        lbidGrupo.TabIndex = 59
        lbidGrupo.Visible = False
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(5, 50)
        Label3.Name = "Label3"
        Label3.Size = New Size(51, 13)
        Label3.TabIndex = 1
        Label3.Text = "Decente:"
        ' 
        ' txtDocente
        ' 
        txtDocente.DropDownStyle = ComboBoxStyle.DropDownList
        txtDocente.FormattingEnabled = True
        txtDocente.Location = New Point(62, 47)
        txtDocente.Name = "txtDocente"
        txtDocente.Size = New Size(347, 21)
        txtDocente.TabIndex = 2
        ' 
        ' frmImprimirControlAsistencia
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(420, 110)
        Controls.Add(lbidGrupo)
        Controls.Add(btnImprimir)
        Controls.Add(txtDocente)
        Controls.Add(Label3)
        Controls.Add(txtJornada)
        Controls.Add(Label2)
        Controls.Add(Label1)
        Controls.Add(txtFecha)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmImprimirControlAsistencia"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Imprimir Control Asistencia"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents txtFecha As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtJornada As ComboBox
    Friend WithEvents btnImprimir As Button
    Friend WithEvents lbidGrupo As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtDocente As ComboBox
End Class
