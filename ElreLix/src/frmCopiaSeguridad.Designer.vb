<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopiaSeguridad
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
        GroupBox1 = New GroupBox()
        btnBuscarRuta = New Button()
        txtRuta = New TextBox()
        lvEmpresas = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        Label7 = New Label()
        chTodos = New CheckBox()
        btnAceptar = New Button()
        bgwBackup = New System.ComponentModel.BackgroundWorker()
        GroupBox1.SuspendLayout()
        SuspendLayout()
    ' 
    ' GroupBox1
    ' 
        GroupBox1.Controls.Add(btnBuscarRuta)
        GroupBox1.Controls.Add(txtRuta)
        GroupBox1.Location = New Point(4, 22)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(578, 46)
        GroupBox1.TabIndex = 72
        GroupBox1.TabStop = False
        GroupBox1.Text = "Destino"
    ' 
    ' btnBuscarRuta
    ' 
        btnBuscarRuta.BackColor = SystemColors.Control
        btnBuscarRuta.Image = My.Resources.Resources.edit_find_51
        btnBuscarRuta.Location = New Point(547, 17)
        btnBuscarRuta.Name = "btnBuscarRuta"
        btnBuscarRuta.Size = New Size(20, 20)
        btnBuscarRuta.TabIndex = 68
        btnBuscarRuta.UseVisualStyleBackColor = False
    ' 
    ' txtRuta
    ' 
        txtRuta.Location = New Point(12, 18)
        txtRuta.Name = "txtRuta"
        txtRuta.Size = New Size(539, 20)
        txtRuta.TabIndex = 66
    ' 
    ' lvEmpresas
    ' 
        lvEmpresas.CheckBoxes = True
        lvEmpresas.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader4, ColumnHeader2})
        lvEmpresas.FullRowSelect = True
        lvEmpresas.GridLines = True
        lvEmpresas.HideSelection = False
        lvEmpresas.Location = New Point(4, 76)
        lvEmpresas.Name = "lvEmpresas"
        lvEmpresas.Size = New Size(578, 333)
        lvEmpresas.TabIndex = 75
        lvEmpresas.UseCompatibleStateImageBehavior = False
        lvEmpresas.View = View.Details
    ' 
    ' ColumnHeader1
    ' 
        ColumnHeader1.Text = ""
        ColumnHeader1.Width = 20
    ' 
    ' ColumnHeader4
    ' 
        ColumnHeader4.Text = "Nombre Comercial "
        ColumnHeader4.Width = 430
    ' 
    ' ColumnHeader2
    ' 
        ColumnHeader2.Text = "NIF"
        ColumnHeader2.Width = 100
    ' 
    ' Label7
    ' 
        Label7.BackColor = Color.Navy
        Label7.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label7.ForeColor = Color.White
        Label7.Location = New Point(4, 4)
        Label7.Name = "Label7"
        Label7.Size = New Size(578, 16)
        Label7.TabIndex = 76
        Label7.Text = "Copias de seguridad"
        Label7.TextAlign = ContentAlignment.MiddleCenter
    ' 
    ' chTodos
    ' 
        chTodos.AutoSize = True
        chTodos.Checked = True
        chTodos.CheckState = CheckState.Checked
        chTodos.Location = New Point(7, 415)
        chTodos.Name = "chTodos"
        chTodos.Size = New Size(56, 17)
        chTodos.TabIndex = 78
        chTodos.Text = "Todos"
        chTodos.UseVisualStyleBackColor = True
    ' 
    ' btnAceptar
    ' 
        btnAceptar.BackColor = SystemColors.Control
        btnAceptar.Image = My.Resources.Resources.dialog_accept
        btnAceptar.Location = New Point(555, 409)
        btnAceptar.Name = "btnAceptar"
        btnAceptar.Size = New Size(27, 27)
        btnAceptar.TabIndex = 79
        btnAceptar.UseVisualStyleBackColor = False
    ' 
    ' bgwBackup
    ' 
        bgwBackup.WorkerReportsProgress = True
        bgwBackup.WorkerSupportsCancellation = True
    ' 
    ' frmCopiaSeguridad
    ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(587, 440)
        Controls.Add(btnAceptar)
        Controls.Add(chTodos)
        Controls.Add(Label7)
        Controls.Add(lvEmpresas)
        Controls.Add(GroupBox1)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmCopiaSeguridad"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Copia de Seguridad"
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents btnBuscarRuta As Button
    Friend WithEvents txtRuta As TextBox
    Friend WithEvents lvEmpresas As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents Label7 As Label
    Friend WithEvents chTodos As CheckBox
    Friend WithEvents btnAceptar As Button
    Friend WithEvents bgwBackup As System.ComponentModel.BackgroundWorker
End Class
