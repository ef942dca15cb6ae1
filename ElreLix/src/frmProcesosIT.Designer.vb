<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmProcesosIT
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

    'Requerido por el Diseñador de Windows Forms.
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento.
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        grilla = New GrillaTabla()
        lbNota = New Label()
        cabecera = New CabeceraAsesoria()
        SuspendLayout()
        ' 
        ' grilla
        ' 
        grilla.Dock = DockStyle.Fill
        grilla.Location = New Point(0, 0)
        grilla.Name = "grilla"
        grilla.Size = New Size(600, 300)
        grilla.TabIndex = 0
        ' 
        ' lbNota
        ' 
        lbNota.Dock = DockStyle.Bottom
        lbNota.Name = "lbNota"
        lbNota.Padding = New Padding(6)
        lbNota.Size = New Size(900, 40)
        lbNota.Text = "Contingencia común: días 1-3 sin prestación, 4-15 al 60 % a cargo de la empresa, 16-20 al 60 % y desde el 21 al 75 % en pago delegado. Profesional: el día de la baja lo paga la empresa como salario y desde el siguiente 75 % en pago delegado. Deje la fecha de alta vacía mientras siga de baja."
        ' 
        ' cabecera
        ' 
        cabecera.Dock = DockStyle.Top
        cabecera.Icono = "bajas"
        cabecera.Location = New Point(0, 0)
        cabecera.Name = "cabecera"
        cabecera.Size = New Size(900, 64)
        cabecera.Subtitulo = "Procesos de IT, prestaciones, pago delegado y complementos"
        cabecera.Titulo = "Bajas por incapacidad temporal"
        ' 
        ' frmProcesosIT
        ' 
        AutoScaleDimensions = New SizeF(7F, 15F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(grilla)
        Controls.Add(lbNota)
        Controls.Add(cabecera)
        BackColor = Color.FromArgb(CByte(246), CByte(248), CByte(251))
        ClientSize = New Size(1234, 561)
        Font = New Font("Segoe UI", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        MinimizeBox = False
        MinimumSize = New Size(760, 480)
        Name = "frmProcesosIT"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "ElreLix · Bajas por incapacidad temporal"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents grilla As GrillaTabla
    Friend WithEvents lbNota As Label
    Friend WithEvents cabecera As CabeceraAsesoria
End Class
