<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSolicitarFacturasEmail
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
        lvProveedores = New ListView()
        ColumnHeader1 = New ColumnHeader()
        ColumnHeader2 = New ColumnHeader()
        ColumnHeader3 = New ColumnHeader()
        ColumnHeader4 = New ColumnHeader()
        chTodosProveedores = New CheckBox()
        lvPagos = New ListView()
        ColumnHeader5 = New ColumnHeader()
        ColumnHeader6 = New ColumnHeader()
        ColumnHeader7 = New ColumnHeader()
        ColumnHeader8 = New ColumnHeader()
        ColumnHeader9 = New ColumnHeader()
        ColumnHeader10 = New ColumnHeader()
        lbProveedor = New Label()
        Panel1 = New Panel()
        btnSolicitar = New Button()
        bgwSolicitar = New System.ComponentModel.BackgroundWorker()
        chTodosPagos = New CheckBox()
        SuspendLayout()
        ' 
        ' lvProveedores
        ' 
        lvProveedores.CheckBoxes = True
        lvProveedores.Columns.AddRange(New ColumnHeader() {ColumnHeader1, ColumnHeader2, ColumnHeader3, ColumnHeader4})
        lvProveedores.FullRowSelect = True
        lvProveedores.GridLines = True
        lvProveedores.HideSelection = False
        lvProveedores.Location = New Point(7, 11)
        lvProveedores.Name = "lvProveedores"
        lvProveedores.Size = New Size(543, 456)
        lvProveedores.TabIndex = 67
        lvProveedores.UseCompatibleStateImageBehavior = False
        lvProveedores.View = View.Details
        ' 
        ' ColumnHeader1
        ' 
        ColumnHeader1.Text = ""
        ColumnHeader1.Width = 20
        ' 
        ' ColumnHeader2
        ' 
        ColumnHeader2.Text = "Proveedor"
        ColumnHeader2.Width = 250
        ' 
        ' ColumnHeader3
        ' 
        ColumnHeader3.Text = "Email"
        ColumnHeader3.Width = 250
        ' 
        ' ColumnHeader4
        ' 
        ColumnHeader4.Text = "facturas"
        ColumnHeader4.Width = 0
        ' 
        ' chTodosProveedores
        ' 
        chTodosProveedores.AutoSize = True
        chTodosProveedores.Location = New Point(13, 470)
        chTodosProveedores.Name = "chTodosProveedores"
        chTodosProveedores.Size = New Size(56, 17)
        chTodosProveedores.TabIndex = 68
        chTodosProveedores.Text = "Todos"
        chTodosProveedores.UseVisualStyleBackColor = True
        ' 
        ' lvPagos
        ' 
        lvPagos.CheckBoxes = True
        lvPagos.Columns.AddRange(New ColumnHeader() {ColumnHeader5, ColumnHeader6, ColumnHeader7, ColumnHeader8, ColumnHeader9, ColumnHeader10})
        lvPagos.FullRowSelect = True
        lvPagos.GridLines = True
        lvPagos.HideSelection = False
        lvPagos.Location = New Point(556, 39)
        lvPagos.Name = "lvPagos"
        lvPagos.Size = New Size(452, 428)
        lvPagos.TabIndex = 67
        lvPagos.UseCompatibleStateImageBehavior = False
        lvPagos.View = View.Details
        ' 
        ' ColumnHeader5
        ' 
        ColumnHeader5.Text = ""
        ColumnHeader5.Width = 20
        ' 
        ' ColumnHeader6
        ' 
        ColumnHeader6.Text = "Fecha"
        ColumnHeader6.Width = 70
        ' 
        ' ColumnHeader7
        ' 
        ColumnHeader7.Text = "Concepto"
        ColumnHeader7.Width = 230
        ' 
        ' ColumnHeader8
        ' 
        ColumnHeader8.Text = "Importe"
        ColumnHeader8.TextAlign = HorizontalAlignment.Right
        ColumnHeader8.Width = 75
        ' 
        ' ColumnHeader9
        ' 
        ColumnHeader9.Text = "Env."
        ColumnHeader9.TextAlign = HorizontalAlignment.Center
        ColumnHeader9.Width = 35
        ' 
        ' ColumnHeader10
        ' 
        ColumnHeader10.Text = "idApunte"
        ColumnHeader10.Width = 0
        ' 
        ' lbProveedor
        ' 
        lbProveedor.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        lbProveedor.ForeColor = Color.Blue
        lbProveedor.Location = New Point(559, 13)
        lbProveedor.Name = "lbProveedor"
        lbProveedor.Size = New Size(449, 17)
        lbProveedor.TabIndex = 69
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.Blue
        Panel1.Location = New Point(556, 31)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(452, 2)
        Panel1.TabIndex = 70
        ' 
        ' btnSolicitar
        ' 
        btnSolicitar.Image = My.Resources.Resources.email_go
        btnSolicitar.ImageAlign = ContentAlignment.MiddleLeft
        btnSolicitar.Location = New Point(897, 461)
        btnSolicitar.Name = "btnSolicitar"
        btnSolicitar.Padding = New Padding(10, 0, 0, 0)
        btnSolicitar.Size = New Size(111, 29)
        btnSolicitar.TabIndex = 71
        btnSolicitar.Text = "Solicitar"
        btnSolicitar.UseVisualStyleBackColor = True
        ' 
        ' bgwSolicitar
        ' 
        bgwSolicitar.WorkerReportsProgress = True
        ' 
        ' chTodosPagos
        ' 
        chTodosPagos.AutoSize = True
        chTodosPagos.Location = New Point(562, 468)
        chTodosPagos.Name = "chTodosPagos"
        chTodosPagos.Size = New Size(56, 17)
        chTodosPagos.TabIndex = 68
        chTodosPagos.Text = "Todos"
        chTodosPagos.UseVisualStyleBackColor = True
        ' 
        ' frmSolicitarFacturasEmail
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(1012, 492)
        Controls.Add(btnSolicitar)
        Controls.Add(Panel1)
        Controls.Add(lbProveedor)
        Controls.Add(chTodosPagos)
        Controls.Add(chTodosProveedores)
        Controls.Add(lvPagos)
        Controls.Add(lvProveedores)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmSolicitarFacturasEmail"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Solicitar facturas por Email"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lvProveedores As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents chTodosProveedores As CheckBox
    Friend WithEvents lvPagos As ListView
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents lbProveedor As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnSolicitar As Button
    Friend WithEvents bgwSolicitar As System.ComponentModel.BackgroundWorker
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents chTodosPagos As CheckBox
End Class
