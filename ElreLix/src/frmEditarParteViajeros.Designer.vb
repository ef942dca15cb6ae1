<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditarParteViajeros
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
        Me.btnImprimir = New Button()
        Me.btnComunicado = New Button()
        Me.lvListado = New ListView()
        Me.ColumnHeader1 = New ColumnHeader()
        Me.ColumnHeader2 = New ColumnHeader()
        Me.ColumnHeader3 = New ColumnHeader()
        Me.ColumnHeader4 = New ColumnHeader()
        Me.ColumnHeader5 = New ColumnHeader()
        Me.ColumnHeader6 = New ColumnHeader()
        Me.SuspendLayout()
        Me.btnImprimir.Location = New Point(8, 8)
        Me.btnImprimir.Size = New Size(120, 22)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Text = "Imprimir partes"
        Me.btnComunicado.Location = New Point(134, 8)
        Me.btnComunicado.Size = New Size(140, 22)
        Me.btnComunicado.Name = "btnComunicado"
        Me.btnComunicado.Text = "Marcar comunicados"
        Me.lvListado.Location = New Point(8, 34)
        Me.lvListado.Size = New Size(768, 418)
        Me.lvListado.Anchor = CType(15, AnchorStyles)
        Me.lvListado.View = View.Details
        Me.lvListado.FullRowSelect = True
        Me.lvListado.HideSelection = False
        Me.lvListado.MultiSelect = False
        Me.lvListado.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lvListado.CheckBoxes = True
        Me.lvListado.Name = "lvListado"
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        Me.ColumnHeader2.Text = "Número"
        Me.ColumnHeader2.Width = 80
        Me.ColumnHeader3.Text = "Cliente"
        Me.ColumnHeader3.Width = 280
        Me.ColumnHeader4.Text = "Entrada"
        Me.ColumnHeader4.Width = 90
        Me.ColumnHeader5.Text = "Salida"
        Me.ColumnHeader5.Width = 90
        Me.ColumnHeader6.Text = "Check-in"
        Me.ColumnHeader6.Width = 90
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(800, 500)
        Me.Controls.Add(Me.lvListado)
        Me.Controls.Add(Me.btnComunicado)
        Me.Controls.Add(Me.btnImprimir)
        Me.Name = "frmEditarParteViajeros"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Parte de viajeros"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents btnImprimir As Button
    Friend WithEvents btnComunicado As Button
    Friend WithEvents lvListado As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
End Class
