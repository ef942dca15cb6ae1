Option Strict On
Option Explicit On

Imports System.Globalization
Imports System.Windows.Forms

''' <summary>
''' Comprobación y apertura de ubicaciones de fichaje ("lat,lng") y columnas "Entrada | Salida" en listados.
''' </summary>
Module modUbicacionJornada
    Private Const MARCA As String = "Ubicación"

    Friend ReadOnly ColorEntrada As Color = Color.FromArgb(0, 140, 60)
    Friend ReadOnly ColorSalida As Color = Color.FromArgb(200, 30, 30)

    ''' <summary>
    ''' Indica si hay una ubicación válida: texto "lat,lng" con coordenadas distintas de (0,0).
    ''' Si es válida, devuelve lat/lng ya parseados.
    ''' </summary>
    Friend Function UbicacionValida(ByVal coordenadas As Object, Optional ByRef lat As Double = Nothing,
                                    Optional ByRef lng As Double = Nothing) As Boolean
        If coordenadas Is Nothing OrElse IsDBNull(coordenadas) Then Return False
        Dim p = coordenadas.ToString().Split(","c)
        If p.Length <> 2 Then Return False
        ' Parsed with InvariantCulture so '.' is always the decimal point, whatever the
        ' machine's locale. "40.4168,-3.7038" gives 40.4168 and -3.7038. "40,4168,-3,7038"
        ' splits into 4 parts and is rejected.
        If Not Double.TryParse(p(0).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, lat) Then Return False
        If Not Double.TryParse(p(1).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, lng) Then Return False
        ' Only (0,0) counts as "no location". "0,5" is still valid.
        Return (lat <> 0 OrElse lng <> 0)
    End Function

    ''' <summary>
    ''' Abre en el navegador, con Google Maps, una ubicación guardada en jornada ("lat,lng").
    ''' </summary>
    Friend Sub AbrirUbicacion(ByVal coordenadas As Object)
        Dim lat, lng As Double
        If Not UbicacionValida(coordenadas, lat, lng) Then Return
        ' The URL is rebuilt from the parsed numbers, in invariant format, so it never has
        ' decimal commas or stray spaces.
        Dim query = lat.ToString(CultureInfo.InvariantCulture) & "," & lng.ToString(CultureInfo.InvariantCulture)
        AbrirConShell("https://www.google.com/maps/search/?api=1&query=" & query)
    End Sub

    ''' <summary>
    ''' Añade al listview, una sola vez, las columnas Entrada y Salida como enlaces a Google Maps,
    ''' con el clic que abre la ubicación y el cursor de mano sobre las subceldas que la tienen.
    ''' </summary>
    Friend Sub PrepararListado(ByVal lv As ListView, Optional ByVal anchoColumna As Integer = 60)
        ' The Tag marker stops a second call from adding the columns and handlers again, which
        ' would open the map twice per click. It replaces whatever Tag the list had.
        If lv.Tag IsNot Nothing AndAlso lv.Tag.ToString() = MARCA Then Return
        lv.Tag = MARCA
        ' SubitemUbicacion finds the location columns by this column Tag, not by header text
        ' or position.
        lv.Columns.Add("Entrada", anchoColumna, HorizontalAlignment.Center).Tag = MARCA
        lv.Columns.Add("Salida", anchoColumna, HorizontalAlignment.Center).Tag = MARCA
        AddHandler lv.MouseClick, Sub(s, e)
                                      Dim sub1 = SubitemUbicacion(lv, e.Location)
                                      If sub1 IsNot Nothing Then AbrirUbicacion(sub1.Tag)
                                  End Sub
        AddHandler lv.MouseMove, Sub(s, e)
                                     lv.Cursor = If(SubitemUbicacion(lv, e.Location) IsNot Nothing,
                                                    Cursors.Hand, Cursors.Default)
                                 End Sub

        Dim tt As New ToolTip()
        tt.SetToolTip(lv, "Pulse «Entrada» o «Salida» para ver en el mapa dónde se fichó")
    End Sub

    ''' <summary>
    ''' La subcelda de Entrada/Salida que hay bajo el punto, o Nothing: debe estar en una columna
    ''' de ubicación, tener Tag y tener texto.
    ''' </summary>
    Private Function SubitemUbicacion(ByVal lv As ListView, ByVal punto As Point) As ListViewItem.ListViewSubItem
        Dim hit = lv.HitTest(punto)
        If hit.Item Is Nothing OrElse hit.SubItem Is Nothing Then Return Nothing
        Dim idx = hit.Item.SubItems.IndexOf(hit.SubItem)
        ' A subitem index equals its column index. Subitems past the last column are not
        ' clickable.
        If idx < 0 OrElse idx >= lv.Columns.Count Then Return Nothing
        Dim c = lv.Columns(idx)
        If c.Tag Is Nothing OrElse c.Tag.ToString() <> MARCA Then Return Nothing
        ' Subitems without a valid location have no Tag and empty text (see
        ' AñadirUbicaciones).
        If hit.SubItem.Tag Is Nothing OrElse hit.SubItem.Text = "" Then Return Nothing
        Return hit.SubItem
    End Function

    ''' <summary>
    ''' Añade al final de la fila las dos subceldas Entrada y Salida: la que tenga ubicación, como
    ''' enlace que al pulsar la abre (Tag = "lat,lng"); la que no, vacía.
    ''' </summary>
    Friend Sub AñadirUbicaciones(ByVal item As ListViewItem, ByVal coordenadasInicio As Object, ByVal coordenadasFin As Object)
        ' Without this, the subitems' ForeColor and Font are ignored and the item's style is
        ' used.
        item.UseItemStyleForSubItems = False
        Dim fuente As New Font(If(item.ListView IsNot Nothing, item.ListView.Font, item.Font), FontStyle.Bold Or FontStyle.Underline)
        For Each c In {(coordenadasInicio, "● Entrada", ColorEntrada),
                       (coordenadasFin, "● Salida", ColorSalida)}
            ' Both cells are always added, even with no location, so later rows keep their
            ' column alignment.
            Dim sub1 = item.SubItems.Add("")
            ' The subitems no longer take the item's style, so the row background is copied by
            ' hand.
            sub1.BackColor = item.BackColor
            If UbicacionValida(c.Item1) Then
                sub1.Text = c.Item2
                sub1.ForeColor = c.Item3
                sub1.Font = fuente
                ' The raw text is stored here. AbrirUbicacion validates it again on click.
                sub1.Tag = c.Item1.ToString()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enlace Google Maps a la ubicación guardada en jornada, o un texto "Texto: sin ubicación"
    ''' (sin clic, en gris) si no hay ubicación válida.
    ''' </summary>
    Friend Function EnlaceUbicacion(ByVal texto As String, ByVal coordenadas As Object,
                                    ByVal colorEnlace As Color) As LinkLabel
        Dim l As New LinkLabel() With {
            .AutoSize = True,
            .Text = texto,
            .LinkColor = colorEnlace,
            .ActiveLinkColor = colorEnlace,
            .Tag = coordenadas
        }
        If UbicacionValida(coordenadas) Then
            ' The handler reads l.Tag when clicked, so a later change to Tag changes the
            ' target.
            AddHandler l.LinkClicked, Sub(a0, a1) AbrirUbicacion(l.Tag)
        Else
            l.Text = texto & ": sin ubicación"
            l.LinkArea = New LinkArea(0, 0)  ' sin zona de enlace: el texto no se puede pulsar
            l.ForeColor = Color.Gray
        End If
        Return l
    End Function
End Module
