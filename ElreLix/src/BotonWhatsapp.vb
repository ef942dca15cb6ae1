''' <summary>
''' User control showing a flat green button with a red badge for the count of pending messages.
''' </summary>
Public Class BotonWhatsapp
    Inherits System.Windows.Forms.UserControl

    Private WithEvents btn As New Button ' Botón interno
    Private lblContador As New Label     ' Contador de mensajes
    Private _numeroMensajes As Integer = 0 ' Número de mensajes

    ' Propiedad para obtener o establecer el número de mensajes
    <System.ComponentModel.DefaultValue(0)>
    Public Property NumeroMensajes As Integer
        Get
            Return _numeroMensajes
        End Get
        Set(value As Integer)
            _numeroMensajes = value
            ' Zero or negative counts leave the badge empty and hidden, so only positive values
            ' are shown.
            lblContador.Text = If(value > 0, value.ToString(), "")
            lblContador.Visible = (value > 0)
        End Set
    End Property

    ' Constructor donde inicializamos los estilos del control
    Public Sub New()
        Me.DoubleBuffered = True ' Evita parpadeo
        Me.BackColor = Color.LightGray
        Me.BorderStyle = BorderStyle.Fixed3D
        Me.Size = New Size(80, 80)

        ' Configurar el botón interno
        btn.Size = Me.Size
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderSize = 0
        btn.ImageAlign = ContentAlignment.MiddleCenter
        btn.BackColor = Color.FromArgb(37, 211, 102)
        btn.Dock = DockStyle.Fill ' Se adapta automáticamente
        btn.Cursor = Cursors.Hand

        ' Configurar el Label de contador
        lblContador.Text = ""
        lblContador.Font = New Font("Segoe UI", 9, FontStyle.Bold)
        lblContador.BackColor = Color.Red
        lblContador.ForeColor = Color.White
        lblContador.TextAlign = ContentAlignment.MiddleCenter
        lblContador.AutoSize = False
        lblContador.Size = New Size(20, 20)
        lblContador.Visible = False
        ' The position is computed once from the 80 pixel width set above. The 20x20 badge sits 2
        ' px inside the top right corner (80 - 22 = 58), and it does not move if the control is
        ' resized later.
        lblContador.Location = New Point(Me.Width - 22, 2) ' Se posiciona dinámicamente
        lblContador.BorderStyle = BorderStyle.None

        ' Añadir controles al UserControl
        Me.Controls.Add(btn)
        Me.Controls.Add(lblContador)
        ' The button fills the control through Dock, so the badge must stay on top or the button
        ' covers it.
        lblContador.BringToFront() ' Evita que el botón lo tape
    End Sub

    ' Evento cuando se hace clic en el botón
    Public Event BotonClick As EventHandler

    ' Evento de clic del botón
    Private Sub btn_Click(sender As Object, e As EventArgs) Handles btn.Click
        ' Re-raised with the user control as sender, so handlers receive BotonWhatsapp rather than
        ' the inner button.
        RaiseEvent BotonClick(Me, e)
    End Sub
End Class
