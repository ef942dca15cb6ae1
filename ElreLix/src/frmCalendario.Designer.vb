<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCalendario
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
        Panel1 = New Panel()
        Label7 = New Label()
        pnCalendario = New Panel()
        lbDestino = New Label()
        Label6 = New Label()
        Label1 = New Label()
        Label5 = New Label()
        Label2 = New Label()
        Label4 = New Label()
        Label3 = New Label()
        Panel3 = New Panel()
        btnSubirAño = New Button()
        btnSubirMes = New Button()
        btnBajarAño = New Button()
        btnBajarMes = New Button()
        lbAño = New Label()
        lbMes = New Label()
        Panel1.SuspendLayout()
        pnCalendario.SuspendLayout()
        Panel3.SuspendLayout()
        SuspendLayout()
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.White
        Panel1.Controls.Add(Label7)
        Panel1.Controls.Add(pnCalendario)
        Panel1.Controls.Add(Label6)
        Panel1.Controls.Add(Label1)
        Panel1.Controls.Add(Label5)
        Panel1.Controls.Add(Label2)
        Panel1.Controls.Add(Label4)
        Panel1.Controls.Add(Label3)
        Panel1.Location = New Point(3, 50)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(778, 397)
        Panel1.TabIndex = 0
        ' 
        ' Label7
        ' 
        Label7.BackColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        Label7.BorderStyle = BorderStyle.FixedSingle
        Label7.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.White
        Label7.Location = New Point(663, 3)
        Label7.Name = "Label7"
        Label7.Size = New Size(110, 27)
        Label7.TabIndex = 1
        Label7.Text = "domingo"
        Label7.TextAlign = ContentAlignment.TopCenter
        ' 
        ' pnCalendario
        ' 
        pnCalendario.BackColor = Color.White
        pnCalendario.Controls.Add(lbDestino)
        pnCalendario.Location = New Point(3, 30)
        pnCalendario.Name = "pnCalendario"
        pnCalendario.Size = New Size(770, 361)
        pnCalendario.TabIndex = 0
        ' 
        ' lbDestino
        ' 
        lbDestino.BorderStyle = BorderStyle.FixedSingle
        lbDestino.Location = New Point(11, 329)
        lbDestino.Name = "lbDestino"
        lbDestino.Size = New Size(99, 17)
        lbDestino.TabIndex = 0
        lbDestino.Visible = False
        ' 
        ' Label6
        ' 
        Label6.BackColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        Label6.BorderStyle = BorderStyle.FixedSingle
        Label6.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label6.ForeColor = Color.White
        Label6.Location = New Point(553, 3)
        Label6.Name = "Label6"
        Label6.Size = New Size(110, 27)
        Label6.TabIndex = 1
        Label6.Text = "Sabado"
        Label6.TextAlign = ContentAlignment.TopCenter
        ' 
        ' Label1
        ' 
        Label1.BackColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        Label1.BorderStyle = BorderStyle.FixedSingle
        Label1.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.ForeColor = Color.White
        Label1.Location = New Point(3, 3)
        Label1.Name = "Label1"
        Label1.Size = New Size(110, 27)
        Label1.TabIndex = 1
        Label1.Text = "Lunes"
        Label1.TextAlign = ContentAlignment.TopCenter
        ' 
        ' Label5
        ' 
        Label5.BackColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        Label5.BorderStyle = BorderStyle.FixedSingle
        Label5.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label5.ForeColor = Color.White
        Label5.Location = New Point(443, 3)
        Label5.Name = "Label5"
        Label5.Size = New Size(110, 27)
        Label5.TabIndex = 1
        Label5.Text = "Viernes"
        Label5.TextAlign = ContentAlignment.TopCenter
        ' 
        ' Label2
        ' 
        Label2.BackColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        Label2.BorderStyle = BorderStyle.FixedSingle
        Label2.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.ForeColor = Color.White
        Label2.Location = New Point(113, 3)
        Label2.Name = "Label2"
        Label2.Size = New Size(110, 27)
        Label2.TabIndex = 1
        Label2.Text = "Martes"
        Label2.TextAlign = ContentAlignment.TopCenter
        ' 
        ' Label4
        ' 
        Label4.BackColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        Label4.BorderStyle = BorderStyle.FixedSingle
        Label4.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label4.ForeColor = Color.White
        Label4.Location = New Point(333, 3)
        Label4.Name = "Label4"
        Label4.Size = New Size(110, 27)
        Label4.TabIndex = 1
        Label4.Text = "Jueves"
        Label4.TextAlign = ContentAlignment.TopCenter
        ' 
        ' Label3
        ' 
        Label3.BackColor = Color.FromArgb(CByte(0), CByte(0), CByte(192))
        Label3.BorderStyle = BorderStyle.FixedSingle
        Label3.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label3.ForeColor = Color.White
        Label3.Location = New Point(223, 3)
        Label3.Name = "Label3"
        Label3.Size = New Size(110, 27)
        Label3.TabIndex = 1
        Label3.Text = "Miercoles"
        Label3.TextAlign = ContentAlignment.TopCenter
        ' 
        ' Panel3
        ' 
        Panel3.BackColor = Color.White
        Panel3.Controls.Add(btnSubirAño)
        Panel3.Controls.Add(btnSubirMes)
        Panel3.Controls.Add(btnBajarAño)
        Panel3.Controls.Add(btnBajarMes)
        Panel3.Controls.Add(lbAño)
        Panel3.Controls.Add(lbMes)
        Panel3.Location = New Point(3, 2)
        Panel3.Name = "Panel3"
        Panel3.Size = New Size(778, 45)
        Panel3.TabIndex = 1
        ' 
        ' btnSubirAño
        ' 
        btnSubirAño.BackColor = SystemColors.Control
        btnSubirAño.Image = My.Resources.Resources.media_playback_start_71
        btnSubirAño.Location = New Point(740, 8)
        btnSubirAño.Name = "btnSubirAño"
        btnSubirAño.Size = New Size(30, 30)
        btnSubirAño.TabIndex = 23
        btnSubirAño.UseVisualStyleBackColor = False
        ' 
        ' btnSubirMes
        ' 
        btnSubirMes.BackColor = SystemColors.Control
        btnSubirMes.Image = My.Resources.Resources.media_playback_start_71
        btnSubirMes.Location = New Point(574, 8)
        btnSubirMes.Name = "btnSubirMes"
        btnSubirMes.Size = New Size(30, 30)
        btnSubirMes.TabIndex = 23
        btnSubirMes.UseVisualStyleBackColor = False
        ' 
        ' btnBajarAño
        ' 
        btnBajarAño.BackColor = SystemColors.Control
        btnBajarAño.Image = My.Resources.Resources._1leftarrow
        btnBajarAño.Location = New Point(620, 8)
        btnBajarAño.Name = "btnBajarAño"
        btnBajarAño.Size = New Size(30, 30)
        btnBajarAño.TabIndex = 23
        btnBajarAño.UseVisualStyleBackColor = False
        ' 
        ' btnBajarMes
        ' 
        btnBajarMes.BackColor = SystemColors.Control
        btnBajarMes.Image = My.Resources.Resources._1leftarrow
        btnBajarMes.Location = New Point(11, 6)
        btnBajarMes.Name = "btnBajarMes"
        btnBajarMes.Size = New Size(30, 30)
        btnBajarMes.TabIndex = 23
        btnBajarMes.UseVisualStyleBackColor = False
        ' 
        ' lbAño
        ' 
        lbAño.BackColor = Color.White
        lbAño.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbAño.Location = New Point(650, 8)
        lbAño.Name = "lbAño"
        lbAño.Size = New Size(95, 29)
        lbAño.TabIndex = 0
        lbAño.TextAlign = ContentAlignment.TopCenter
        ' 
        ' lbMes
        ' 
        lbMes.BackColor = Color.White
        lbMes.Font = New Font("Microsoft Sans Serif", 14.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        lbMes.Location = New Point(40, 7)
        lbMes.Name = "lbMes"
        lbMes.Size = New Size(537, 29)
        lbMes.TabIndex = 0
        lbMes.TextAlign = ContentAlignment.TopCenter
        ' 
        ' frmCalendario
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.Blue
        ClientSize = New Size(785, 453)
        Controls.Add(Panel3)
        Controls.Add(Panel1)
        FormBorderStyle = FormBorderStyle.None
        Name = "frmCalendario"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Panel1.ResumeLayout(False)
        pnCalendario.ResumeLayout(False)
        Panel3.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents pnCalendario As Panel
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents lbMes As Label
    Friend WithEvents btnSubirMes As Button
    Friend WithEvents btnBajarMes As Button
    Friend WithEvents btnSubirAño As Button
    Friend WithEvents btnBajarAño As Button
    Friend WithEvents lbAño As Label
    Friend WithEvents lbDestino As Label
End Class
