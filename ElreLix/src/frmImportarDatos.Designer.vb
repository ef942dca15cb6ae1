<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmImportarDatos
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
        Me.txtFichero = New TextBox()
        Me.btnExaminar = New Button()
        Me.btnImportar = New Button()
        Me.lbResultado = New Label()
        Me.ofdExcel = New OpenFileDialog()
        Me.SuspendLayout()
        Me.Label1.Location = New Point(8, 11)
        Me.Label1.Size = New Size(55, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Fichero"
        Me.txtFichero.Location = New Point(69, 8)
        Me.txtFichero.Size = New Size(400, 22)
        Me.txtFichero.Name = "txtFichero"
        Me.btnExaminar.Location = New Point(475, 8)
        Me.btnExaminar.Size = New Size(90, 22)
        Me.btnExaminar.Name = "btnExaminar"
        Me.btnExaminar.Text = "Examinar"
        Me.btnImportar.Location = New Point(8, 34)
        Me.btnImportar.Size = New Size(90, 22)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Text = "Importar"
        Me.lbResultado.Location = New Point(104, 37)
        Me.lbResultado.Size = New Size(300, 22)
        Me.lbResultado.Name = "lbResultado"
        Me.lbResultado.Text = ""
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(620, 160)
        Me.Controls.Add(Me.lbResultado)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.btnExaminar)
        Me.Controls.Add(Me.txtFichero)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmImportarDatos"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Importar datos desde Excel"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtFichero As TextBox
    Friend WithEvents btnExaminar As Button
    Friend WithEvents btnImportar As Button
    Friend WithEvents lbResultado As Label
    Friend WithEvents ofdExcel As OpenFileDialog
End Class
