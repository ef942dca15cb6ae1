<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmListadoSubCuentas
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New Label()
        Me.udEjercicio = New NumericUpDown()
        Me.Label2 = New Label()
        Me.txtActividad = New ComboBox()
        Me.opCuenta = New RadioButton()
        Me.opConcepto = New RadioButton()
        Me.txtTipoBusqueda = New ComboBox()
        Me.txtbusca = New TextBox()
        Me.btnAñadir = New Button()
        Me.btnModificar = New Button()
        Me.btnAceptar = New Button()
        Me.btnLiquidar = New Button()
        Me.lbdestino = New Label()
        Me.lbid = New Label()
        Me.lbCifSujetoInterprete = New Label()
        Me.lbTiempoBusqueda = New Label()
        Me.tmBusqueda = New Timer(Me.components)
        Me.lvListado = New ListView()
        Me.ColumnHeader1 = New ColumnHeader()
        Me.ColumnHeader2 = New ColumnHeader()
        Me.ColumnHeader3 = New ColumnHeader()
        Me.ColumnHeader4 = New ColumnHeader()
        Me.ColumnHeader5 = New ColumnHeader()
        Me.ColumnHeader6 = New ColumnHeader()
        Me.SuspendLayout()
        Me.Label1.Location = New Point(8, 11)
        Me.Label1.Size = New Size(69, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Ejercicio"
        Me.udEjercicio.Location = New Point(83, 8)
        Me.udEjercicio.Size = New Size(60, 22)
        Me.udEjercicio.Maximum = New Decimal(New Integer() {2100, 0, 0, 0})
        Me.udEjercicio.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.udEjercicio.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.udEjercicio.Name = "udEjercicio"
        Me.Label2.Location = New Point(149, 11)
        Me.Label2.Size = New Size(69, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Actividad"
        Me.txtActividad.Location = New Point(224, 8)
        Me.txtActividad.Size = New Size(260, 22)
        Me.txtActividad.Name = "txtActividad"
        Me.opCuenta.Location = New Point(490, 8)
        Me.opCuenta.Size = New Size(87, 22)
        Me.opCuenta.Name = "opCuenta"
        Me.opCuenta.Text = "Subcuenta"
        Me.opConcepto.Location = New Point(583, 8)
        Me.opConcepto.Size = New Size(80, 22)
        Me.opConcepto.Checked = True
        Me.opConcepto.Name = "opConcepto"
        Me.opConcepto.Text = "Concepto"
        Me.txtTipoBusqueda.Location = New Point(669, 8)
        Me.txtTipoBusqueda.Size = New Size(120, 22)
        Me.txtTipoBusqueda.Items.AddRange(New Object() {"orden alfabetico", "contenido"})
        Me.txtTipoBusqueda.Name = "txtTipoBusqueda"
        Me.txtbusca.Location = New Point(8, 34)
        Me.txtbusca.Size = New Size(200, 22)
        Me.txtbusca.Name = "txtbusca"
        Me.btnAñadir.Location = New Point(8, 60)
        Me.btnAñadir.Size = New Size(90, 22)
        Me.btnAñadir.Name = "btnAñadir"
        Me.btnAñadir.Text = "Añadir"
        Me.btnModificar.Location = New Point(104, 60)
        Me.btnModificar.Size = New Size(90, 22)
        Me.btnModificar.Name = "btnModificar"
        Me.btnModificar.Text = "Modificar"
        Me.btnAceptar.Location = New Point(200, 60)
        Me.btnAceptar.Size = New Size(90, 22)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Text = "Aceptar"
        Me.btnLiquidar.Location = New Point(360, 60)
        Me.btnLiquidar.Size = New Size(90, 22)
        Me.btnLiquidar.Name = "btnLiquidar"
        Me.btnLiquidar.Text = "Liquidar"
        Me.lbdestino.Visible = False
        Me.lbdestino.Location = New Point(296, 60)
        Me.lbdestino.Size = New Size(10, 22)
        Me.lbdestino.Name = "lbdestino"
        Me.lbid.Visible = False
        Me.lbid.Location = New Point(312, 60)
        Me.lbid.Size = New Size(10, 22)
        Me.lbid.Name = "lbid"
        Me.lbCifSujetoInterprete.Visible = False
        Me.lbCifSujetoInterprete.Location = New Point(328, 60)
        Me.lbCifSujetoInterprete.Size = New Size(10, 22)
        Me.lbCifSujetoInterprete.Name = "lbCifSujetoInterprete"
        Me.lbTiempoBusqueda.Visible = False
        Me.lbTiempoBusqueda.Location = New Point(344, 60)
        Me.lbTiempoBusqueda.Size = New Size(10, 22)
        Me.lbTiempoBusqueda.Name = "lbTiempoBusqueda"
        Me.lvListado.Location = New Point(8, 86)
        Me.lvListado.Size = New Size(868, 466)
        Me.lvListado.Anchor = CType(15, AnchorStyles)
        Me.lvListado.View = View.Details
        Me.lvListado.FullRowSelect = True
        Me.lvListado.HideSelection = False
        Me.lvListado.MultiSelect = False
        Me.lvListado.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvListado.Name = "lvListado"
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader2.Text = "Subcuenta"
        Me.ColumnHeader2.Width = 110
        Me.ColumnHeader3.Text = "Concepto"
        Me.ColumnHeader3.Width = 380
        Me.ColumnHeader4.Text = "Debe"
        Me.ColumnHeader4.Width = 100
        Me.ColumnHeader5.Text = "Haber"
        Me.ColumnHeader5.Width = 100
        Me.ColumnHeader6.Text = "Saldo"
        Me.ColumnHeader6.Width = 100
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(900, 600)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.btnLiquidar)
        Me.Controls.Add(Me.lbTiempoBusqueda)
        Me.Controls.Add(Me.lbCifSujetoInterprete)
        Me.Controls.Add(Me.lbid)
        Me.Controls.Add(Me.lbdestino)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnModificar)
        Me.Controls.Add(Me.btnAñadir)
        Me.Controls.Add(Me.txtbusca)
        Me.Controls.Add(Me.txtTipoBusqueda)
        Me.Controls.Add(Me.opConcepto)
        Me.Controls.Add(Me.opCuenta)
        Me.Controls.Add(Me.txtActividad)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.udEjercicio)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmListadoSubCuentas"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Listado de subcuentas"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents udEjercicio As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents txtActividad As ComboBox
    Friend WithEvents opCuenta As RadioButton
    Friend WithEvents opConcepto As RadioButton
    Friend WithEvents txtTipoBusqueda As ComboBox
    Friend WithEvents txtbusca As TextBox
    Friend WithEvents btnAñadir As Button
    Friend WithEvents btnModificar As Button
    Friend WithEvents btnAceptar As Button
    Friend WithEvents btnLiquidar As Button
    Friend WithEvents lbdestino As Label
    Friend WithEvents lbid As Label
    Friend WithEvents lbCifSujetoInterprete As Label
    Friend WithEvents lbTiempoBusqueda As Label
    Friend WithEvents tmBusqueda As Timer
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
End Class
