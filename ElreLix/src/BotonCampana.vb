Imports System.ComponentModel

''' <summary>
''' Botón-icono pensado para las solicitudes de contrato: dibuja una campanita
''' sencilla, y si hay solicitudes pendientes le superpone un globo rojo con
''' el número. Es un Control dueño de su propio dibujo (no usa imágenes
''' externas).
''' </summary>
Public Class BotonCampana
    Inherits Button

    Private _pendientes As Integer = 0

    ''' Tooltip propio, que se actualiza solo al cambiar el número de pendientes.
    Private ReadOnly ayuda As New ToolTip

    Public Sub New()
        Size = New Size(46, 34)
        FlatStyle = FlatStyle.Flat
        FlatAppearance.BorderSize = 0
        FlatAppearance.MouseOverBackColor = Color.FromArgb(232, 238, 246)
        FlatAppearance.MouseDownBackColor = Color.FromArgb(214, 228, 245)
        BackColor = Color.Transparent
        Cursor = Cursors.Hand
        Text = ""
        TabStop = False
        DoubleBuffered = True
        ayuda.SetToolTip(Me, "Solicitudes de contrato de clientes")
    End Sub

    ''' <summary>Número de solicitudes pendientes; 0 para el icono limpio.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Pendientes() As Integer
        Get
            Return _pendientes
        End Get
        Set(ByVal value As Integer)
            If _pendientes = value Then Exit Property
            ' Negative counts are stored as 0, which shows the plain bell and the "ninguna
            ' pendiente" tooltip.
            _pendientes = Math.Max(0, value)
            ayuda.SetToolTip(Me, If(_pendientes = 0,
                "Solicitudes de contrato de clientes (ninguna pendiente)",
                _pendientes & If(_pendientes = 1, " solicitud de contrato pendiente",
                " solicitudes de contrato pendientes")))
            ' Repaint so the bell colour and badge follow the new count.
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(pevent As PaintEventArgs)
        ' The base paint draws the flat background and hover colours first, and the bell goes on
        ' top. Text is empty, so no caption competes with it.
        MyBase.OnPaint(pevent)
        Dim g As Graphics = pevent.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Geometría de la campanita (coordenadas absolutas, centrada en el botón)
        Dim cx As Single = Width / 2.0F - 3.0F
        ' The drawing is 26 px tall, from the handle at t to the clapper ending at t+25. With the
        ' default height of 34, t = 4.
        Dim t As Single = (Height - 26) / 2.0F

        ' Colores: amarillo dorado cuando hay pendientes,
        ' gris apagado cuando no hay ninguna.
        Dim claro As Color = If(_pendientes > 0, Color.FromArgb(255, 205, 60), Color.FromArgb(200, 208, 220))
        Dim oscuro As Color = If(_pendientes > 0, Color.FromArgb(230, 150, 20), Color.FromArgb(150, 160, 176))
        Dim borde As Color = If(_pendientes > 0, Color.FromArgb(170, 105, 10), Color.FromArgb(110, 120, 136))

        ' Cuerpo de la campana: arco superior apoyado en una falda cónica
        Using figura As New Drawing2D.GraphicsPath()
            ' A 14 px half circle whose ends sit at t+10, where the skirt lines start, so the
            ' outline closes without gaps.
            figura.AddArc(cx - 7, t + 3, 14, 14, 180, 180)
            figura.AddLine(cx + 7, t + 10, cx + 8, t + 17)
            figura.AddLine(cx + 8, t + 17, cx + 11, t + 20)
            figura.AddLine(cx + 11, t + 20, cx - 11, t + 20)
            figura.AddLine(cx - 11, t + 20, cx - 8, t + 17)
            figura.AddLine(cx - 8, t + 17, cx - 7, t + 10)
            figura.CloseFigure()
            ' The rectangle spans t+2 to t+21 and covers the whole body, so the gradient runs top
            ' to bottom over it.
            Using pincel As New Drawing2D.LinearGradientBrush(
                    New RectangleF(cx - 11, t + 2, 22, 19), claro, oscuro, Drawing2D.LinearGradientMode.Vertical)
                g.FillPath(pincel, figura)
            End Using
            Using lapiz As New Pen(borde, 1.2F)
                g.DrawPath(lapiz, figura)
            End Using
        End Using

        ' Asa superior y badajo inferior
        Using pincel As New SolidBrush(oscuro)
            Using lapiz As New Pen(borde, 1.0F)
                g.FillEllipse(pincel, cx - 2, t, 4, 4)
                g.DrawEllipse(lapiz, cx - 2, t, 4, 4)
                g.FillEllipse(pincel, cx - 3, t + 20, 6, 5)
                g.DrawEllipse(lapiz, cx - 3, t + 20, 6, 5)
            End Using
        End Using

        ' Globo rojo con el número de pendientes, asomando por la esquina
        If _pendientes > 0 Then
            ' Capped at "99+" so the badge stays narrow on a 46 px button.
            Dim texto As String = If(_pendientes > 99, "99+", _pendientes.ToString())
            Using fuente As New Font("Segoe UI", 7.5F, FontStyle.Bold)
                Dim medida As SizeF = g.MeasureString(texto, fuente)
                ' The 15 px minimum equals the end-cap diameter, so one digit gives a circle and
                ' longer text stretches it into a pill.
                Dim anchoGlobo As Single = Math.Max(15.0F, medida.Width + 4)
                Dim globo As New RectangleF(cx + 3, t - 2, anchoGlobo, 15)
                Using pincel As New SolidBrush(Color.FromArgb(215, 35, 35))
                    Using lapiz As New Pen(Color.White, 1.5F)
                        Using circulo As New Drawing2D.GraphicsPath()
                            circulo.AddArc(globo.X, globo.Y, 15, 15, 90, 180)
                            circulo.AddArc(globo.Right - 15, globo.Y, 15, 15, 270, 180)
                            circulo.CloseFigure()
                            g.FillPath(pincel, circulo)
                            g.DrawPath(lapiz, circulo)
                        End Using
                    End Using
                End Using
                Using formato As New StringFormat() With {
                    .Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    g.DrawString(texto, fuente, Brushes.White,
                        New RectangleF(globo.X, globo.Y + 0.5F, globo.Width, globo.Height), formato)
                End Using
            End Using
        End If
    End Sub
End Class
