<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditarClienteProductos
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
        pnEditarproducto = New GroupBox()
        btnBuscarProducto = New Button()
        lbIdProducto = New Label()
        lbAccionProducto = New Label()
        txtDtoProducto = New TextBox()
        txtPrecioProducto = New TextBox()
        txtReferenciaProducto = New TextBox()
        txtConceptoProducto = New TextBox()
        btnCancelarProducto = New Button()
        btnAceptarProducto = New Button()
        btnEliminarProducto = New Button()
        lvProductos = New ListView()
        ColumnHeader35 = New ColumnHeader()
        ColumnHeader36 = New ColumnHeader()
        ColumnHeader37 = New ColumnHeader()
        ColumnHeader38 = New ColumnHeader()
        ColumnHeader39 = New ColumnHeader()
        ColumnHeader40 = New ColumnHeader()
        btnAñadirProducto = New Button()
        btnModificarProducto = New Button()
        pnEditarproducto.SuspendLayout()
        SuspendLayout()
        ' 
        ' pnEditarproducto
        ' 
        pnEditarproducto.Controls.Add(btnBuscarProducto)
        pnEditarproducto.Controls.Add(lbIdProducto)
        pnEditarproducto.Controls.Add(lbAccionProducto)
        pnEditarproducto.Controls.Add(txtDtoProducto)
        pnEditarproducto.Controls.Add(txtPrecioProducto)
        pnEditarproducto.Controls.Add(txtReferenciaProducto)
        pnEditarproducto.Controls.Add(txtConceptoProducto)
        pnEditarproducto.Controls.Add(btnCancelarProducto)
        pnEditarproducto.Controls.Add(btnAceptarProducto)
        pnEditarproducto.Location = New Point(0, 57)
        pnEditarproducto.Name = "pnEditarproducto"
        pnEditarproducto.Size = New Size(774, 37)
        pnEditarproducto.TabIndex = 52
        pnEditarproducto.TabStop = False
        pnEditarproducto.Visible = False
        ' 
        ' btnBuscarProducto
        ' 
        btnBuscarProducto.BackColor = SystemColors.Control
        btnBuscarProducto.Image = My.Resources.Resources.edit_find_51
        btnBuscarProducto.Location = New Point(554, 8)
        btnBuscarProducto.Name = "btnBuscarProducto"
        btnBuscarProducto.Size = New Size(20, 20)
        btnBuscarProducto.TabIndex = 109
        btnBuscarProducto.UseVisualStyleBackColor = False
        ' 
        ' lbIdProducto
        ' 
        lbIdProducto.BorderStyle = BorderStyle.FixedSingle
        lbIdProducto.Location = New Point(67, 1)
        lbIdProducto.Name = "lbIdProducto"
        lbIdProducto.Size = New Size(26, 16)
        lbIdProducto.TabIndex = 35
        lbIdProducto.Visible = False
        ' 
        ' lbAccionProducto
        ' 
        lbAccionProducto.BorderStyle = BorderStyle.FixedSingle
        lbAccionProducto.Location = New Point(331, 1)
        lbAccionProducto.Name = "lbAccionProducto"
        lbAccionProducto.Size = New Size(107, 16)
        lbAccionProducto.TabIndex = 35
        lbAccionProducto.Visible = False
        ' 
        ' txtDtoProducto
        ' 
        txtDtoProducto.Location = New Point(660, 9)
        txtDtoProducto.Name = "txtDtoProducto"
        txtDtoProducto.ReadOnly = True
        txtDtoProducto.Size = New Size(54, 20)
        txtDtoProducto.TabIndex = 105
        txtDtoProducto.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtPrecioProducto
        ' 
        txtPrecioProducto.Location = New Point(577, 9)
        txtPrecioProducto.Name = "txtPrecioProducto"
        txtPrecioProducto.Size = New Size(80, 20)
        txtPrecioProducto.TabIndex = 104
        txtPrecioProducto.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtReferenciaProducto
        ' 
        txtReferenciaProducto.Location = New Point(4, 9)
        txtReferenciaProducto.Name = "txtReferenciaProducto"
        txtReferenciaProducto.Size = New Size(70, 20)
        txtReferenciaProducto.TabIndex = 100
        ' 
        ' txtConceptoProducto
        ' 
        txtConceptoProducto.Location = New Point(78, 9)
        txtConceptoProducto.Name = "txtConceptoProducto"
        txtConceptoProducto.Size = New Size(480, 20)
        txtConceptoProducto.TabIndex = 101
        ' 
        ' btnCancelarProducto
        ' 
        btnCancelarProducto.BackColor = SystemColors.Control
        btnCancelarProducto.Image = My.Resources.Resources.dialog_cancel_5
        btnCancelarProducto.Location = New Point(742, 10)
        btnCancelarProducto.Name = "btnCancelarProducto"
        btnCancelarProducto.Size = New Size(23, 23)
        btnCancelarProducto.TabIndex = 12
        btnCancelarProducto.UseVisualStyleBackColor = False
        ' 
        ' btnAceptarProducto
        ' 
        btnAceptarProducto.BackColor = SystemColors.Control
        btnAceptarProducto.Image = My.Resources.Resources.dialog_accept
        btnAceptarProducto.Location = New Point(720, 10)
        btnAceptarProducto.Name = "btnAceptarProducto"
        btnAceptarProducto.Size = New Size(23, 23)
        btnAceptarProducto.TabIndex = 13
        btnAceptarProducto.UseVisualStyleBackColor = False
        ' 
        ' btnEliminarProducto
        ' 
        btnEliminarProducto.BackColor = SystemColors.Control
        btnEliminarProducto.Image = My.Resources.Resources.dialog_close_21
        btnEliminarProducto.Location = New Point(691, 3)
        btnEliminarProducto.Name = "btnEliminarProducto"
        btnEliminarProducto.Size = New Size(23, 23)
        btnEliminarProducto.TabIndex = 51
        btnEliminarProducto.UseVisualStyleBackColor = False
        ' 
        ' lvProductos
        ' 
        lvProductos.Columns.AddRange(New ColumnHeader() {ColumnHeader35, ColumnHeader36, ColumnHeader37, ColumnHeader38, ColumnHeader39, ColumnHeader40})
        lvProductos.FullRowSelect = True
        lvProductos.GridLines = True
        lvProductos.HideSelection = False
        lvProductos.Location = New Point(5, 29)
        lvProductos.Name = "lvProductos"
        lvProductos.Size = New Size(762, 713)
        lvProductos.TabIndex = 47
        lvProductos.UseCompatibleStateImageBehavior = False
        lvProductos.View = View.Details
        ' 
        ' ColumnHeader35
        ' 
        ColumnHeader35.Text = "id"
        ColumnHeader35.Width = 0
        ' 
        ' ColumnHeader36
        ' 
        ColumnHeader36.Text = "idProducto"
        ColumnHeader36.Width = 0
        ' 
        ' ColumnHeader37
        ' 
        ColumnHeader37.Text = "referencia"
        ColumnHeader37.Width = 70
        ' 
        ' ColumnHeader38
        ' 
        ColumnHeader38.Text = "concepto"
        ColumnHeader38.Width = 500
        ' 
        ' ColumnHeader39
        ' 
        ColumnHeader39.Text = "precio"
        ColumnHeader39.TextAlign = HorizontalAlignment.Right
        ColumnHeader39.Width = 80
        ' 
        ' ColumnHeader40
        ' 
        ColumnHeader40.Text = "Dto"
        ColumnHeader40.TextAlign = HorizontalAlignment.Right
        ' 
        ' btnAñadirProducto
        ' 
        btnAñadirProducto.BackColor = SystemColors.Control
        btnAñadirProducto.Image = My.Resources.Resources.list_add_5
        btnAñadirProducto.Location = New Point(743, 3)
        btnAñadirProducto.Name = "btnAñadirProducto"
        btnAñadirProducto.Size = New Size(23, 23)
        btnAñadirProducto.TabIndex = 48
        btnAñadirProducto.UseVisualStyleBackColor = False
        ' 
        ' btnModificarProducto
        ' 
        btnModificarProducto.BackColor = SystemColors.Control
        btnModificarProducto.Image = My.Resources.Resources.system_quick_restart
        btnModificarProducto.Location = New Point(717, 3)
        btnModificarProducto.Name = "btnModificarProducto"
        btnModificarProducto.Size = New Size(23, 23)
        btnModificarProducto.TabIndex = 49
        btnModificarProducto.UseVisualStyleBackColor = False
        ' 
        ' frmEditarClienteProductos
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        ClientSize = New Size(771, 754)
        Controls.Add(pnEditarproducto)
        Controls.Add(btnEliminarProducto)
        Controls.Add(lvProductos)
        Controls.Add(btnAñadirProducto)
        Controls.Add(btnModificarProducto)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Name = "frmEditarClienteProductos"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Productos de cliente"
        pnEditarproducto.ResumeLayout(False)
        pnEditarproducto.PerformLayout()
        ResumeLayout(False)
    End Sub

    Friend WithEvents pnEditarproducto As GroupBox
    Friend WithEvents btnBuscarProducto As Button
    Friend WithEvents lbIdProducto As Label
    Friend WithEvents lbAccionProducto As Label
    Friend WithEvents txtDtoProducto As TextBox
    Friend WithEvents txtPrecioProducto As TextBox
    Friend WithEvents txtReferenciaProducto As TextBox
    Friend WithEvents txtConceptoProducto As TextBox
    Friend WithEvents btnCancelarProducto As Button
    Friend WithEvents btnAceptarProducto As Button
    Friend WithEvents btnEliminarProducto As Button
    Friend WithEvents lvProductos As ListView
    Friend WithEvents ColumnHeader35 As ColumnHeader
    Friend WithEvents ColumnHeader36 As ColumnHeader
    Friend WithEvents ColumnHeader37 As ColumnHeader
    Friend WithEvents ColumnHeader38 As ColumnHeader
    Friend WithEvents ColumnHeader39 As ColumnHeader
    Friend WithEvents ColumnHeader40 As ColumnHeader
    Friend WithEvents btnAñadirProducto As Button
    Friend WithEvents btnModificarProducto As Button
End Class
