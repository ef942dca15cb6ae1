' A top-docked panel that paints itself entirely in OnPaint. It draws a horizontal gradient, an
' accent line along the bottom, an optional image on a white circle, a title with an optional
' subtitle and, on the right, the active company name. Each property setter stores its value and
' calls Invalidate, and ResizeRedraw repaints on resize. Icono and Imagen write the same image
' field, so whichever is set last is what gets drawn.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Cabecera unificada de las asesorías: degradado corporativo, título en
''' blanco, icono a color redondeado y empresa activa arriba a la derecha.
''' Se usa también en ModoDisenyo (Toolbox).
''' </summary>
<ToolboxItem(True)>
<DesignerCategory("Code")>
Public Class CabeceraAsesoria
    Inherits Panel

    Private _titulo As String = "Título"
    Private _subtitulo As String = ""
    Private _icono As String = ""
    Private _imagen As Image
    ''' <summary>
    ''' Evaluated once, when the control is constructed. It reports design time when the designer
    ''' creates the control, which lets OnPaint show a placeholder instead of searching open forms.
    ''' </summary>
    Private ReadOnly enDiseno As Boolean = LicenseManager.UsageMode = LicenseUsageMode.Designtime

    Public Sub New()
        DoubleBuffered = True
        ResizeRedraw = True
        Dock = DockStyle.Top
        Height = 64
    End Sub

    <Category("Cabecera")>
    <Description("Título grande de la pantalla.")>
    <DefaultValue("Título")>
    Public Property Titulo As String
        Get
            Return _titulo
        End Get
        Set(value As String)
            ' Nothing is turned into an empty string, so OnPaint's comparisons with "" and its
            ' DrawText calls never receive a null title.
            _titulo = If(value, "")
            Invalidate()
        End Set
    End Property

    <Category("Cabecera")>
    <Description("Texto pequeño debajo del título.")>
    <DefaultValue("")>
    Public Property Subtitulo As String
        Get
            Return _subtitulo
        End Get
        Set(value As String)
            _subtitulo = If(value, "")
            Invalidate()
        End Set
    End Property

    <Category("Cabecera")>
    <Description("Nombre del icono de rrhh\asesoria\iconos sin extensión (contratos, calcular, solicitud...). Vacío = sin icono.")>
    <DefaultValue("")>
    Public Property Icono As String
        Get
            Return _icono
        End Get
        Set(value As String)
            _icono = If(value, "")
            ' An empty name clears the image without calling modAsesoriaUI. Any other name
            ' replaces whatever Imagen held before.
            _imagen = If(_icono = "", Nothing, modAsesoriaUI.IconoAsesoria(_icono))
            Invalidate()
        End Set
    End Property

    ' Imagen directa: la que se pinta. Al asignar Icono se sustituye.
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Imagen As Image
        Get
            Return _imagen
        End Get
        Set(value As Image)
            _imagen = value
            Invalidate()
        End Set
    End Property

    Private _MostrarEmpresa As Boolean = True
    <Category("Cabecera")>
    <Description("Muestra a la derecha el nombre de la empresa activa.")>
    <DefaultValue(True)>
    Public Property MostrarEmpresa As Boolean
        Get
            Return _MostrarEmpresa
        End Get
        Set(value As Boolean)
            _MostrarEmpresa = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g = e.Graphics
        Dim r = ClientRectangle
        ' Painting stops for a zero-sized panel, because a LinearGradientBrush cannot be built
        ' from an empty rectangle.
        If r.Width <= 0 OrElse r.Height <= 0 Then Exit Sub

        Using br As New LinearGradientBrush(r, ColorCabecera, ColorCabecera2, LinearGradientMode.Horizontal)
            g.FillRectangle(br, r)
        End Using

        Using pen As New Pen(ColorAcento, 3)
            ' A 3-pixel pen centred on Height - 2 covers about the last three rows. At the default
            ' height of 64, that is rows 61 to 63.
            g.DrawLine(pen, 0, Height - 2, Width, Height - 2)
        End Using

        g.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

        Dim x As Integer = 16
        If _imagen IsNot Nothing Then
            g.SmoothingMode = SmoothingMode.AntiAlias
            Using fondo As New SolidBrush(Color.FromArgb(250, 255, 255, 255))
                ' The circle spans x 10 to 64, and the 50-pixel image sits inset 2 pixels inside
                ' it. Setting x to 76 leaves a 12-pixel gap before the text.
                g.FillEllipse(fondo, 10, 4, 54, 54)
            End Using
            g.DrawImage(_imagen, 12, 6, 50, 50)
            x = 76
        End If

        Using fTit As New Font("Segoe UI Semibold", 14), fSub As New Font("Segoe UI", 9)
            ' Without a subtitle, the title starts at y 18 to sit near the middle of the band.
            ' With one, it moves up to y 8, and the subtitle goes at y 36.
            TextRenderer.DrawText(g, _titulo, fTit, New Point(x, If(_subtitulo = "", 18, 8)), Color.White)
            If _subtitulo <> "" Then
                TextRenderer.DrawText(g, _subtitulo, fSub, New Point(x + 2, 36), Color.FromArgb(205, 218, 235))
            End If
        End Using

        If MostrarEmpresa Then
            Dim empresa As String = If(enDiseno, "Empresa activa", "")
            If Not enDiseno Then
                Try
                    ' The loop stops at the first form named frmPrincipal, even if lbNombre isn't
                    ' found there. Any exception is swallowed and leaves empresa empty, so no name
                    ' is drawn.
                    For Each f As Form In Application.OpenForms
                        If f.Name = "frmPrincipal" Then
                            Dim e2 = f.Controls.Find("lbNombre", True)
                            If e2.Length > 0 Then empresa = e2(0).Text
                            Exit For
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If
            If empresa <> "" Then
                Using f As New Font("Segoe UI", 9, FontStyle.Bold)
                    Dim sz = TextRenderer.MeasureText(empresa, f)
                    ' The name is right-aligned with a 16-pixel margin. For example, a
                    ' 120-pixel-wide name on an 800-pixel panel starts at x 664.
                    TextRenderer.DrawText(g, empresa, f, New Point(Width - sz.Width - 16, 22), Color.FromArgb(235, 240, 248))
                End Using
            End If
        End If
    End Sub
End Class
