<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCambiarActividadEmpresa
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
        Me.lvActividades = New System.Windows.Forms.ListView()
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader52 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader51 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader53 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader54 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader55 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader56 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader57 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader58 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader59 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader60 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader61 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader62 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader63 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader67 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader68 = New System.Windows.Forms.ColumnHeader()
        Me.btnAceptar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvActividades
        '
        Me.lvActividades.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader52, Me.ColumnHeader18, Me.ColumnHeader19, Me.ColumnHeader51, Me.ColumnHeader20, Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader53, Me.ColumnHeader11, Me.ColumnHeader54, Me.ColumnHeader55, Me.ColumnHeader56, Me.ColumnHeader57, Me.ColumnHeader58, Me.ColumnHeader59, Me.ColumnHeader60, Me.ColumnHeader61, Me.ColumnHeader62, Me.ColumnHeader63, Me.ColumnHeader67, Me.ColumnHeader68})
        Me.lvActividades.FullRowSelect = True
        Me.lvActividades.GridLines = True
        Me.lvActividades.HideSelection = False
        Me.lvActividades.Location = New System.Drawing.Point(8, 6)
        Me.lvActividades.Name = "lvActividades"
        Me.lvActividades.Size = New System.Drawing.Size(623, 194)
        Me.lvActividades.TabIndex = 47
        Me.lvActividades.UseCompatibleStateImageBehavior = False
        Me.lvActividades.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "id"
        Me.ColumnHeader16.Width = 0
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Epigrafe"
        '
        'ColumnHeader52
        '
        Me.ColumnHeader52.Text = "Cl."
        Me.ColumnHeader52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader52.Width = 30
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Actividad"
        Me.ColumnHeader18.Width = 350
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Serie/fact."
        Me.ColumnHeader19.Width = 0
        '
        'ColumnHeader51
        '
        Me.ColumnHeader51.Text = "Tipo IVA"
        Me.ColumnHeader51.Width = 100
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Principal"
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "F. Alta"
        Me.ColumnHeader21.Width = 0
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "F. Baja"
        Me.ColumnHeader22.Width = 0
        '
        'ColumnHeader53
        '
        Me.ColumnHeader53.Text = "rutaLogo"
        Me.ColumnHeader53.Width = 0
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "regimen"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader54
        '
        Me.ColumnHeader54.Text = "cuentaIngresos"
        Me.ColumnHeader54.Width = 0
        '
        'ColumnHeader55
        '
        Me.ColumnHeader55.Text = "cuentaGastos"
        Me.ColumnHeader55.Width = 0
        '
        'ColumnHeader56
        '
        Me.ColumnHeader56.Text = "cnae"
        Me.ColumnHeader56.Width = 0
        '
        'ColumnHeader57
        '
        Me.ColumnHeader57.Text = "Serie abonos"
        Me.ColumnHeader57.Width = 0
        '
        'ColumnHeader58
        '
        Me.ColumnHeader58.Text = "serie presupuestos"
        Me.ColumnHeader58.Width = 0
        '
        'ColumnHeader59
        '
        Me.ColumnHeader59.Text = "Serie albaranes"
        Me.ColumnHeader59.Width = 0
        '
        'ColumnHeader60
        '
        Me.ColumnHeader60.Text = "digitosPresupuesto"
        Me.ColumnHeader60.Width = 0
        '
        'ColumnHeader61
        '
        Me.ColumnHeader61.Text = "digitos albaran"
        Me.ColumnHeader61.Width = 0
        '
        'ColumnHeader62
        '
        Me.ColumnHeader62.Text = "digitosFactura"
        Me.ColumnHeader62.Width = 0
        '
        'ColumnHeader63
        '
        Me.ColumnHeader63.Text = "Digitos Abono"
        Me.ColumnHeader63.Width = 0
        '
        'ColumnHeader67
        '
        Me.ColumnHeader67.Text = "Serie Proforma"
        Me.ColumnHeader67.Width = 0
        '
        'ColumnHeader68
        '
        Me.ColumnHeader68.Text = "Digitos proforma"
        Me.ColumnHeader68.Width = 0
        '
        'btnAceptar
        '
        Me.btnAceptar.BackColor = System.Drawing.SystemColors.Control
        Me.btnAceptar.Image = My.Resources.Resources.dialog_accept
        Me.btnAceptar.Location = New System.Drawing.Point(610, 181)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(27, 27)
        Me.btnAceptar.TabIndex = 58
        Me.btnAceptar.UseVisualStyleBackColor = False
        '
        'frmCambiarActividadEmpresa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(639, 210)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.lvActividades)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmCambiarActividadEmpresa"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cambiar Actividad"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lvActividades As ListView
    Friend WithEvents ColumnHeader16 As ColumnHeader
    Friend WithEvents ColumnHeader17 As ColumnHeader
    Friend WithEvents ColumnHeader52 As ColumnHeader
    Friend WithEvents ColumnHeader18 As ColumnHeader
    Friend WithEvents ColumnHeader19 As ColumnHeader
    Friend WithEvents ColumnHeader51 As ColumnHeader
    Friend WithEvents ColumnHeader20 As ColumnHeader
    Friend WithEvents ColumnHeader21 As ColumnHeader
    Friend WithEvents ColumnHeader22 As ColumnHeader
    Friend WithEvents ColumnHeader53 As ColumnHeader
    Friend WithEvents ColumnHeader11 As ColumnHeader
    Friend WithEvents ColumnHeader54 As ColumnHeader
    Friend WithEvents ColumnHeader55 As ColumnHeader
    Friend WithEvents ColumnHeader56 As ColumnHeader
    Friend WithEvents ColumnHeader57 As ColumnHeader
    Friend WithEvents ColumnHeader58 As ColumnHeader
    Friend WithEvents ColumnHeader59 As ColumnHeader
    Friend WithEvents ColumnHeader60 As ColumnHeader
    Friend WithEvents ColumnHeader61 As ColumnHeader
    Friend WithEvents ColumnHeader62 As ColumnHeader
    Friend WithEvents ColumnHeader63 As ColumnHeader
    Friend WithEvents ColumnHeader67 As ColumnHeader
    Friend WithEvents ColumnHeader68 As ColumnHeader
    Friend WithEvents btnAceptar As Button
End Class
