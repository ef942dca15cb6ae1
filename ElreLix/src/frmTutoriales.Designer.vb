<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTutoriales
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTutoriales))
        Me.tvTutorial = New System.Windows.Forms.TreeView()
        Me.ilIconos = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'tvTutorial
        '
        Me.tvTutorial.ImageIndex = 0
        Me.tvTutorial.ImageList = Me.ilIconos
        Me.tvTutorial.Location = New System.Drawing.Point(12, 12)
        Me.tvTutorial.Name = "tvTutorial"
        Me.tvTutorial.SelectedImageIndex = 0
        Me.tvTutorial.Size = New System.Drawing.Size(535, 357)
        Me.tvTutorial.TabIndex = 0
        '
        'ilIconos
        '
        Me.ilIconos.ImageStream = CType(resources.GetObject("ilIconos.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilIconos.TransparentColor = System.Drawing.Color.Transparent
        Me.ilIconos.Images.SetKeyName(0, "bucar.png")
        Me.ilIconos.Images.SetKeyName(1, "script.png")
        '
        'frmTutoriales
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(553, 377)
        Me.Controls.Add(Me.tvTutorial)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmTutoriales"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tutoriales"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvTutorial As TreeView
    Friend WithEvents ilIconos As ImageList
End Class
