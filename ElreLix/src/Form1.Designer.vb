<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Panel1 = New Panel()
        lbStock = New Label()
        PictureBox1 = New PictureBox()
        Panel1.SuspendLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.FromArgb(CByte(255), CByte(192), CByte(192))
        Panel1.Controls.Add(lbStock)
        Panel1.Location = New Point(349, 134)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(218, 74)
        Panel1.TabIndex = 1
        ' 
        ' lbStock
        ' 
        lbStock.AutoSize = True
        lbStock.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CByte(0))
        lbStock.ForeColor = Color.Green
        lbStock.Location = New Point(3, 0)
        lbStock.Name = "lbStock"
        lbStock.Size = New Size(14, 13)
        lbStock.TabIndex = 0
        lbStock.Text = "0"
        lbStock.TextAlign = ContentAlignment.TopRight
        ' 
        ' PictureBox1
        ' 
        PictureBox1.BackColor = Color.Silver
        PictureBox1.Image = My.Resources.Resources.remesasrrhh_64
        PictureBox1.Location = New Point(72, 82)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(207, 194)
        PictureBox1.TabIndex = 0
        PictureBox1.TabStop = False
        ' 
        ' Form1
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(663, 363)
        Controls.Add(Panel1)
        Controls.Add(PictureBox1)
        Name = "Form1"
        Text = "Form1"
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbStock As Label
End Class
