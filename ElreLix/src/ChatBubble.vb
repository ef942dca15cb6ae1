' Builds one chat message row as an auto-sizing panel. A rounded, coloured text label with a small
' time label beneath it sits in a two-row table, and that table is placed beside a 32-pixel icon
' inside a flow panel. The sender flag decides both the label colour and whether the icon comes
' before or after the message. The label's rounded clip region is rebuilt on every size change, so
' the shape follows the text as it wraps.
Imports System.Drawing.Drawing2D

Public Class ChatBubble
    Inherits Panel

    Private mensajeLabel As Label
    Private horaLabel As Label
    Private iconoBox As PictureBox

    ''' <summary>
    ''' esCliente picks light gray with the icon first, or light green with the icon last. When
    ''' icono is Nothing the 32x32 box stays empty, and hora defaults to an empty time label.
    ''' </summary>
    Public Sub New(mensaje As String, esCliente As Boolean, Optional icono As Image = Nothing, Optional hora As String = "")
        Me.AutoSize = True
        Me.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.BackColor = Color.Transparent
        Me.Margin = New Padding(0, 4, 0, 4)

        ' Mensaje
        mensajeLabel = New Label() With {
            .Text = mensaje,
            .AutoSize = True,
            .MaximumSize = New Size(400, 0),
            .Font = New Font("Segoe UI", 10),
            .Padding = New Padding(10, 5, 10, 5),
            .BackColor = If(esCliente, Color.LightGray, Color.LightGreen),
            .ForeColor = Color.Black,
            .Margin = New Padding(0)
        }
        ' The region is tied to the label's current size, so it must be recomputed whenever
        ' AutoSize resizes the label; the direct call gives it a region before any resize event
        ' fires.
        AddHandler mensajeLabel.SizeChanged, AddressOf RedondearLabel
        RedondearLabel(mensajeLabel, EventArgs.Empty)

        ' Hora debajo del mensaje
        horaLabel = New Label() With {
            .Text = hora,
            .AutoSize = True,
            .Font = New Font("Segoe UI", 7),
            .ForeColor = Color.Gray,
            .Margin = New Padding(0, 0, 5, 2),
            .Anchor = AnchorStyles.Right,
            .TextAlign = ContentAlignment.BottomRight
        }

        ' TableLayoutPanel para mensaje + hora
        Dim mensajeBox As New TableLayoutPanel() With {
            .AutoSize = True,
            .BackColor = Color.Transparent,
            .ColumnCount = 1,
            .RowCount = 2,
            .Margin = New Padding(0),
            .Padding = New Padding(0)
        }
        mensajeBox.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        mensajeBox.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        mensajeBox.RowStyles.Add(New RowStyle(SizeType.AutoSize))
        mensajeBox.Controls.Add(mensajeLabel, 0, 0)
        mensajeBox.Controls.Add(horaLabel, 0, 1)

        ' Icono
        iconoBox = New PictureBox() With {
            .Size = New Size(32, 32),
            .SizeMode = PictureBoxSizeMode.Zoom,
            .Image = icono,
            .Margin = New Padding(4, 0, 4, 0),
            .Anchor = AnchorStyles.Top
        }

        ' FlowLayoutPanel para organizar icono y mensaje
        Dim rowPanel As New FlowLayoutPanel() With {
            .FlowDirection = FlowDirection.LeftToRight,
            .WrapContents = True,
            .AutoSize = True,
            .BackColor = Color.Transparent,
            .Padding = New Padding(0),
            .Margin = New Padding(0)
        }

        ' Client messages put the icon on the left of the text; other messages put it on the
        ' right.
        If esCliente Then
            rowPanel.Controls.Add(iconoBox)
            rowPanel.Controls.Add(mensajeBox)
        Else
            rowPanel.Controls.Add(mensajeBox)
            rowPanel.Controls.Add(iconoBox)
        End If

        Me.Controls.Add(rowPanel)

        Me.PerformLayout()
    End Sub

    Private Sub RedondearLabel(sender As Object, e As EventArgs)
        Dim lbl = DirectCast(sender, Control)
        Dim r = lbl.ClientRectangle
        Dim b = 12

        Dim path As New GraphicsPath()
        ' Four 12-pixel quarter arcs go clockwise from the top-left corner, starting at 180, 270,
        ' 0 and 90 degrees, and CloseFigure joins them with straight edges; for a 100x30 label the
        ' top-right arc sits in the square from x=88 to x=100.
        path.AddArc(r.X, r.Y, b, b, 180, 90)
        path.AddArc(r.Right - b, r.Y, b, b, 270, 90)
        path.AddArc(r.Right - b, r.Bottom - b, b, b, 0, 90)
        path.AddArc(r.X, r.Bottom - b, b, b, 90, 90)
        path.CloseFigure()

        ' The old region is kept until the new one is assigned and is then disposed, so repeated
        ' resizes do not leave earlier regions undisposed.
        Dim regionAnterior = lbl.Region
        lbl.Region = New Region(path)
        path.Dispose()
        If regionAnterior IsNot Nothing Then regionAnterior.Dispose()
    End Sub

End Class
