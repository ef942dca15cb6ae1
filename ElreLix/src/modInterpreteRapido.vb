''' <summary>
''' Reads invoice fields from an OCR-analysed page using a template of pixel rectangles stored in a
''' data row, and finds which row of a subjects table the page belongs to. Template strings are
''' turned into rectangles relative to the source page size, so they can be compared with word
''' centres and zones from the page analysis. Alinear first measures scan drift by letting the
''' reference word and several typed fields vote on a common offset. It then moves the picture box
''' image and the analysis by that offset, and saves a reference box if the template lacks one. The
''' analysis Alinear returns carries the shifted word positions, so LeerCampo calls made with it
''' match template rectangles against the moved image.
''' </summary>
Module modInterpreteRapido

    ''' <summary>Convierte una coordenada "XxYxWxH" (píxeles de la imagen del PDF) en un rectángulo relativo.</summary>
    Private Function RectPlantilla(coordenada As String, origenW As Double, origenH As Double, ByRef rect As RectangleF) As Boolean
        ' Splits only on a lowercase x, and parts after the fourth are ignored. For example,
        ' "120x340x80x20" with a 1000x2000 source gives X 0.12, Y 0.17, W 0.08, H 0.01.
        Dim partes = coordenada.Trim().Split("x"c)
        If partes.Length < 4 Then Return False
        Dim v(3) As Double
        For i = 0 To 3
            ' Commas become dots, so "12,5" and "12.5" both parse under the invariant culture. Any
            ' part that does not parse rejects the whole rectangle and leaves rect untouched.
            If Not Double.TryParse(partes(i).Replace(",", "."),
                                   Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, v(i)) Then Return False
        Next
        ' A zero source size would divide by zero, and a non-positive width or height would give
        ' an empty zone, so both fail. Negative X or Y still pass.
        If origenW <= 0 OrElse origenH <= 0 OrElse v(2) <= 0 OrElse v(3) <= 0 Then Return False
        rect = New RectangleF(CSng(v(0) / origenW), CSng(v(1) / origenH),
                              CSng(v(2) / origenW), CSng(v(3) / origenH))
        Return True
    End Function

    Private Function Centro(r As RectangleF) As PointF
        Return New PointF(r.X + r.Width / 2, r.Y + r.Height / 2)
    End Function

    ''' <summary>
    ''' Grows the rectangle on every side, so its width increases by 2*dx and its height by 2*dy.
    ''' </summary>
    Private Function Ampliar(r As RectangleF, dx As Single, dy As Single) As RectangleF
        Return RectangleF.FromLTRB(r.Left - dx, r.Top - dy, r.Right + dx, r.Bottom + dy)
    End Function

    Private Function Valor(rw As DataRow, columna As String) As String
        ' A null row, a missing column and DBNull all read as "", so callers can test for an empty
        ' string without checking the schema.
        If rw Is Nothing OrElse Not rw.Table.Columns.Contains(columna) OrElse IsDBNull(rw(columna)) Then Return ""
        Return Convert.ToString(rw(columna)).Trim()
    End Function

    ''' <summary>
    ''' One typed reading, with its centre in relative page coordinates.
    ''' </summary>
    Private Class Candidato
        Public Texto As String
        Public Centro As PointF
    End Class

    ''' <summary>
    ''' Offsets proposed by one source. In the agreement count a voter counts once, however many of
    ''' its offsets match.
    ''' </summary>
    Private Class Votante
        Public Desplazamientos As New List(Of PointF)
    End Class

    Private Enum TipoDato
        Texto
        Fecha
        Importe
        Porcentaje
    End Enum

    ''' <summary>Extrae candidatos del tipo indicado de las palabras de una zona del documento.</summary>
    Private Function Candidatos(an As modMotorOcr.AnalisisPagina, palabras As List(Of modMotorOcr.PalabraOcr),
                                tipo As TipoDato) As List(Of Candidato)
        ' Each word yields at most one direct candidate, and an amount word may also pair with the
        ' next word. There is no case for Texto, so that type always returns an empty list.
        Dim lista As New List(Of Candidato)
        For i = 0 To palabras.Count - 1
            Dim p = palabras(i)
            Dim lectura As String = Nothing
            Select Case tipo
                Case TipoDato.Fecha
                    Dim f = modMotorOcr.ExtraerFecha(p.Texto)
                    If f <> "" Then lectura = f
                Case TipoDato.Importe
                    If modMotorOcr.PareceImporte(p.Texto) Then lectura = p.Texto
                Case TipoDato.Porcentaje
                    ' A negative ValorPorcentaje means the word is not a percentage. Accepted
                    ' words are kept without the % sign.
                    If modMotorOcr.ValorPorcentaje(p.Texto) >= 0 Then lectura = p.Texto.Replace("%", "")
            End Select
            If lectura IsNot Nothing Then lista.Add(New Candidato With {.Texto = lectura, .Centro = an.CentroRelativo(p)})
            ' Importe con decimales separados por un espacio ("8" seguido de "39,20").
            If tipo = TipoDato.Importe AndAlso i + 1 < palabras.Count Then
                Dim q = palabras(i + 1)
                ' The pair must be on the same line, the first word must be 1–3 digits with an
                ' optional minus, and the second must start with three digits, a separator and two
                ' decimals. The gap between them must also be under 1.5 word heights. For example,
                ' "1" and "234,56" join as "1.234,56".
                If q.Linea = p.Linea AndAlso
                   System.Text.RegularExpressions.Regex.IsMatch(p.Texto, "^-?\d{1,3}$") AndAlso
                   System.Text.RegularExpressions.Regex.IsMatch(q.Texto, "^\d{3}[.,]\d{2}") AndAlso
                   q.Caja.Left - p.Caja.Right < p.Caja.Height * 1.5F Then
                    Dim junto = p.Texto & "." & q.Texto
                    If modMotorOcr.PareceImporte(junto) Then
                        ' The joined candidate sits midway between the two word centres. Each word
                        ' may also already be in the list as a candidate of its own.
                        Dim cp = an.CentroRelativo(p), cq = an.CentroRelativo(q)
                        lista.Add(New Candidato With {.Texto = junto,
                                  .Centro = New PointF((cp.X + cq.X) / 2, (cp.Y + cq.Y) / 2)})
                    End If
                End If
            End If
        Next
        Return lista
    End Function

    ''' <summary>
    ''' Exact names are checked first and prefixes second, so "base1" becomes an amount through the
    ''' "Base" prefix. Any unrecognised name is read as plain text.
    ''' </summary>
    Private Function TipoDeCampo(campo As String) As TipoDato
        Select Case campo.ToLowerInvariant()
            Case "fecha" : Return TipoDato.Fecha
            Case "total", "base" : Return TipoDato.Importe
            Case "iva", "re", "ret" : Return TipoDato.Porcentaje
            Case Else
                If campo.StartsWith("Base", StringComparison.OrdinalIgnoreCase) Then Return TipoDato.Importe
                If campo.StartsWith("Tipo", StringComparison.OrdinalIgnoreCase) Then Return TipoDato.Porcentaje
                Return TipoDato.Texto
        End Select
    End Function

    ''' <summary>
    ''' Vertical difference is weighted by 2.5 so that a reading on another line ranks farther away.
    ''' An offset of (0.02, 0) gives 0.02, while (0, 0.02) gives 0.05.
    ''' </summary>
    Private Function Distancia(a As PointF, b As PointF) As Double
        Dim dx As Double = a.X - b.X, dy As Double = (a.Y - b.Y) * 2.5
        Return Math.Sqrt(dx * dx + dy * dy)
    End Function

    ''' <summary>Localiza al sujeto (cliente o proveedor) del banco propio: busca el NIF, email, teléfonos o nombre del maestro en el documento. Devuelve Nothing si no está claro.</summary>
    Friend Function BuscarSujeto(an As modMotorOcr.AnalisisPagina, tbSujetos As DataTable) As DataRow
        If an Is Nothing OrElse tbSujetos Is Nothing OrElse tbSujetos.Rows.Count = 0 Then Return Nothing
        Dim textoPie As New Text.StringBuilder
        Dim textoTodo As New Text.StringBuilder
        ' The unit rectangle covers the whole page. Margin text holds words above 40% or below 78%
        ' of the height, or within 6% of either side.
        For Each p In an.PalabrasEnZona(New RectangleF(0, 0, 1, 1))
            Dim c = an.CentroRelativo(p)
            textoTodo.Append(p.Texto).Append(" ")
            If c.Y < 0.4F OrElse c.Y > 0.78F OrElse c.X < 0.06F OrElse c.X > 0.94F Then
                textoPie.Append(p.Texto).Append(" ")
            End If
        Next
        ' Each text is built in two forms: Normalizar for names and email, NormalizarCodigo for
        ' NIF and phone numbers. Both forms exist for margin-only and full-page text.
        Dim sujTexto = modMotorOcr.Normalizar(textoPie.ToString())
        Dim topTexto = modMotorOcr.Normalizar(textoTodo.ToString())
        Dim sujCod = modMotorOcr.NormalizarCodigo(textoPie.ToString())
        Dim topCod = modMotorOcr.NormalizarCodigo(textoTodo.ToString())
        ' The best score starts at 0, so a row with no points is never returned. Because the
        ' comparison is strict, a tie keeps the earlier row.
        Dim mejor As DataRow = Nothing, mejorPuntos As Double = 0
        For Each rw As DataRow In tbSujetos.Rows
            Dim puntos As Double = 0
            Dim cif = modMotorOcr.NormalizarCodigo(Valor(rw, "cif"))
            ' Only one NIF branch scores: 100 in the margins, 90 elsewhere, or 60 when just the
            ' code minus its first character appears. Codes shorter than 8 characters are ignored.
            If cif.Length >= 8 Then
                If sujCod.Contains(cif) Then
                    puntos += 100
                ElseIf topCod.Contains(cif) Then
                    puntos += 90
                ElseIf cif.Length >= 9 AndAlso topCod.Contains(cif.Substring(1)) Then
                    puntos += 60   ' la letra inicial del NIF la come el corte del margen
                End If
            End If
            Dim mail = modMotorOcr.Normalizar(Valor(rw, "email"))
            If mail.Length >= 6 AndAlso topTexto.Contains(mail) Then puntos += 70
            For Each campoTlfo In {"telefono", "telefono2", "fax"}
                Dim tlfo = modMotorOcr.NormalizarCodigo(Valor(rw, campoTlfo))
                ' Only the first matching phone column scores its 50 points.
                If tlfo.Length >= 9 AndAlso topCod.Contains(tlfo) Then puntos += 50 : Exit For
            Next
            Dim puntosNombre As Double = 0
            ' The name score is the best of the two columns, not their sum. A 12-character name in
            ' the margins scores 30+12=42, and elsewhere 10+12/2=16. Names of 3–4 characters score
            ' 8, and only in the margins.
            For Each campoNom In {"nombrecomercial", "sujeto"}
                Dim nom = modMotorOcr.Normalizar(Valor(rw, campoNom))
                If nom.Length >= 5 Then
                    If sujTexto.Contains(nom) Then
                        puntosNombre = Math.Max(puntosNombre, 30 + Math.Min(nom.Length, 30))
                    ElseIf topTexto.Contains(nom) Then
                        puntosNombre = Math.Max(puntosNombre, 10 + Math.Min(nom.Length, 20) / 2)
                    End If
                ElseIf nom.Length >= 3 AndAlso sujTexto.Contains(nom) Then
                    puntosNombre = Math.Max(puntosNombre, 8)
                End If
            Next
            puntos += puntosNombre
            If puntos > mejorPuntos Then mejorPuntos = puntos : mejor = rw
        Next
        Return mejor
    End Function

    ''' <summary>Por la vía rápida la imagen no está en un "tapiz" de tamaño estándar, así que el desplazamiento mide con precisión la deriva de escaneado respecto al original: se mueve el documento hasta que donde marca la plantilla esté su etiqueta.</summary>
    Private Function CalcularDesplazamiento(an As modMotorOcr.AnalisisPagina, rw As DataRow,
                                            origenW As Double, origenH As Double,
                                            ByRef desplazamiento As PointF) As Boolean
        ' nFacturas counts every word containing FACTURA, including those too far away to vote.
        ' The later single-vote rule depends on it.
        Dim votos As New List(Of Votante)
        Dim nFacturas As Integer = 0

        ' La referencia (nº de factura) anclada bajo la palabra FACTURA.
        Dim refRect As RectangleF
        ' Each FACTURA word votes with the offset from the template reference's top-left corner to
        ' its own top-left corner. Offsets beyond 0.3 on either axis are dropped. The Contains
        ' match is case-sensitive.
        If RectPlantilla(Valor(rw, "referencia"), origenW, origenH, refRect) Then
            Dim vt As New Votante()
            For Each p In an.Palabras
                If p.Texto.Contains("FACTURA") Then
                    nFacturas += 1
                    Dim real As New PointF(p.Caja.X / an.Ancho, p.Caja.Y / an.Alto)
                    Dim dz As New PointF(real.X - refRect.X, real.Y - refRect.Y)
                    If Math.Abs(dz.X) <= 0.3F AndAlso Math.Abs(dz.Y) <= 0.3F Then vt.Desplazamientos.Add(dz)
                End If
            Next
            If vt.Desplazamientos.Count > 0 Then votos.Add(vt)
        End If

        ' Cada campo vota con los valores de su tipo que hay alrededor de su zona.
        For Each campo In {"fecha", "total", "base1", "base2", "base3", "base4"}
            Dim coords = Valor(rw, campo)
            If coords = "" Then Continue For
            Dim r As RectangleF
            If Not RectPlantilla(coords.Split(";"c)(0), origenW, origenH, r) Then Continue For
            Dim ctr = Centro(r)
            Dim ventana As New RectangleF(ctr.X - 0.3F, ctr.Y - 0.3F, 0.6F, 0.6F)
            Dim vt As New Votante()
            For Each c In Candidatos(an, an.PalabrasEnZona(ventana),
                                     If(campo = "fecha", TipoDato.Fecha, TipoDato.Importe))
                vt.Desplazamientos.Add(New PointF(c.Centro.X - ctr.X, c.Centro.Y - ctr.Y))
            Next
            If vt.Desplazamientos.Count > 0 Then votos.Add(vt)
        Next

        If votos.Count = 0 Then Return False

        ' Candidatos de desplazamiento, ordenados por popularidad.
        Dim cands As New List(Of PointF) From {PointF.Empty}
        For Each vt In votos
            cands.AddRange(vt.Desplazamientos)
        Next
        ' Counts the voters with at least one offset within 0.012 horizontally and 0.008
        ' vertically of o.
        Dim Concordancia As Func(Of PointF, Integer) =
            Function(o As PointF) As Integer
                Dim n As Integer = 0
                For Each vt In votos
                    If vt.Desplazamientos.Any(Function(d) Math.Abs(d.X - o.X) <= 0.012F AndAlso
                                                          Math.Abs(d.Y - o.Y) <= 0.008F) Then n += 1
                Next
                Return n
            End Function
        Dim elegido As PointF = PointF.Empty
        ' The zero offset's agreement is the baseline. Among equal counts the smaller offset wins,
        ' but since elegido starts at zero, a tie at the baseline never replaces it.
        Dim mejor = Concordancia(PointF.Empty)
        Dim votosCero = mejor
        For Each d In cands
            Dim n = Concordancia(d)
            If n > mejor OrElse (n = mejor AndAlso n > 0 AndAlso
                d.X * d.X + d.Y * d.Y < elegido.X * elegido.X + elegido.Y * elegido.Y) Then
                mejor = n : elegido = d
            End If
        Next
        ' The page moves only if strictly more voters agree than at zero. With two voters at
        ' (0.02, 0.01) and one at zero, 2 > 1, so the offset is accepted.
        If mejor <= votosCero Then Return False
        ' Con menos de dos votos de acuerdo sólo se alinea con una única palabra FACTURA,
        ' sin votos al cero y con un desplazamiento pequeño.
        If mejor < 2 AndAlso (nFacturas <> 1 OrElse votosCero <> 0) Then Return False
        ' A single agreeing vote is also limited to 0.08 on each axis.
        If mejor < 2 AndAlso (Math.Abs(elegido.X) > 0.08F OrElse Math.Abs(elegido.Y) > 0.08F) Then Return False
        ' Media de los desplazamientos de cada votante más próximos al elegido.
        Dim avXm As Double = 0, avYm As Double = 0, nVot As Integer = 0
        For Each vt In votos
            ' Each voter contributes its offset nearest to elegido by horizontal plus vertical
            ' difference. Since mejor is at least 1 here, at least one voter matches and nVot is
            ' never zero.
            Dim v = vt.Desplazamientos.Where(Function(d) Math.Abs(d.X - elegido.X) <= 0.012F AndAlso Math.Abs(d.Y - elegido.Y) <= 0.008F).
                                       OrderBy(Function(d) Math.Abs(d.X - elegido.X) +
                                               Math.Abs(d.Y - elegido.Y)).ToList()
            If v.Count > 0 Then avXm += v(0).X : avYm += v(0).Y : nVot += 1
        Next
        desplazamiento = New PointF(CSng(avXm / nVot), CSng(avYm / nVot))
        ' Un desplazamiento de menos de dos píxeles no mueve el documento.
        Return Math.Abs(desplazamiento.X) * an.Ancho >= 2 OrElse Math.Abs(desplazamiento.Y) * an.Alto >= 2
    End Function

    ' ----- Lecturas de campo ----------------------------------------------------------

    ''' <summary>Desplaza la imagen visible para alinearla con la plantilla y, si la plantilla no tiene referencia, la guarda.</summary>
    Friend Function Alinear(frm As frmEditarAsientoInterprete, rw As DataRow, an As modMotorOcr.AnalisisPagina,
                            origenW As Double, origenH As Double, omitir As Boolean) As modMotorOcr.AnalisisPagina
        ' Missing inputs return the analysis unchanged, and the reference is not saved either.
        If an Is Nothing OrElse rw Is Nothing Then Return an
        Dim pb = frm.pbInterprete
        Dim desp As PointF
        ' omitir skips only the shift. The reference is still saved below.
        If Not omitir AndAlso CalcularDesplazamiento(an, rw, origenW, origenH, desp) Then
            Dim img = pb.Image
            If img Is Nothing Then Return an
            ' The image moves opposite to the measured drift, scaled to the displayed image. A
            ' drift of 0.01 on a 2000-pixel-wide image gives dx = -20.
            Dim dx = CInt(-desp.X * img.Width), dy = CInt(-desp.Y * img.Height)
            modMotorOcr.Traza("Alinear: desplazamiento " & dx & ", " & dy & " píxeles")
            Try
                ' The new bitmap keeps the same size and resolution on a white background. The
                ' strip uncovered by the move shows white, and content pushed past the edge is
                ' lost.
                Dim movida As New Bitmap(img.Width, img.Height)
                movida.SetResolution(img.HorizontalResolution, img.VerticalResolution)
                Using g = Graphics.FromImage(movida)
                    g.Clear(Color.White)
                    g.DrawImage(img, New Rectangle(dx, dy, img.Width, img.Height))
                End Using
                ' The analysis is shifted by the same pixel amounts before the new image is
                ' installed. The old image is disposed only after the picture box has the new one.
                an = an.Desplazado(dx, dy)
                pb.Image = movida
                img.Dispose()
                modMotorOcr.RegistrarAnalisis(movida, an)
                pb.Refresh()
                frm.btnCentrarDocumento.Visible = True
            Catch
            End Try
        End If
        ' Sin referencia en la plantilla se guarda la caja de la primera palabra "FACTURA".
        If Valor(rw, "referencia") = "" Then
            ' Picks the FACTURA word on the earliest line, then the leftmost one. Its box is taken
            ' from the analysis after any shift.
            Dim pr = an.Palabras.Where(Function(p) p.Texto.Contains("FACTURA")).OrderBy(Function(p) p.Linea).ThenBy(Function(p) p.Caja.X).FirstOrDefault()
            If pr IsNot Nothing Then
                Dim x = CInt(pr.Caja.X / an.Ancho * origenW), y = CInt(pr.Caja.Y / an.Alto * origenH)
                ' Width and height are kept at least 1 pixel, so RectPlantilla will accept the
                ' saved string later.
                Dim w = Math.Max(1, CInt(pr.Caja.Width / an.Ancho * origenW))
                Dim h = Math.Max(1, CInt(pr.Caja.Height / an.Alto * origenH))
                modAsientosInterprete1.guardarReferencia(rw, x & "x" & y & "x" & w & "x" & h)
            End If
        End If
        Return an
    End Function

    ''' <summary>Lee el campo <paramref name="campo"/> de las coordenadas guardadas <paramref name="coordenadas"/> (varios grupos separados por ";").
    ''' Si hay varios candidatos se queda con el más cercano al punto anclado. Vacío si no hay lectura.</summary>
    Friend Function LeerCampo(an As modMotorOcr.AnalisisPagina, coordenadas As String, campo As String,
                              origenW As Double, origenH As Double) As String
        ' Empty coordinates or a missing analysis give "" straight away.
        If an Is Nothing OrElse coordenadas = "" Then Return ""
        Dim tipo = TipoDeCampo(campo)
        ' Groups are tried in order, and the first one that produces a reading wins.
        For Each grupo In coordenadas.Split(";"c)
            Dim r As RectangleF
            If Not RectPlantilla(grupo, origenW, origenH, r) Then Continue For
            Dim ancla = Centro(r)
            ' The template zone grows by 0.006 on each side horizontally and 0.004 vertically to
            ' tolerate small misplacement.
            Dim zona = Ampliar(r, 0.006F, 0.004F)
            Dim enZona = an.PalabrasEnZona(zona)
            ' Text fields return every word in the zone joined by spaces, because Candidatos
            ' produces nothing for text.
            If tipo = TipoDato.Texto Then
                If enZona.Count > 0 Then Return String.Join(" ", enZona.Select(Function(p) p.Texto))
                Continue For
            End If
            Dim cands = Candidatos(an, enZona, tipo)
            If cands.Count = 0 Then
                ' Sin lectura en la zona se mira un poco más allá.
                Dim amplia = Ampliar(r, Math.Max(r.Width * 0.6F, 0.03F), Math.Max(r.Height * 1.5F, 0.015F))
                cands = Candidatos(an, an.PalabrasEnZona(amplia), tipo)
            End If
            If cands.Count > 0 Then
                If tipo = TipoDato.Porcentaje Then
                    ' Se prefieren los candidatos con un tipo habitual.
                    Dim habituales() As Double = If(campo.ToLowerInvariant().Contains("ret"),
                        New Double() {1, 2, 7, 15, 19},
                        New Double() {0, 4, 5, 10, 21, 0.5, 1.4, 5.2})
                    Dim filtrados = cands.Where(Function(k) habituales.Contains(modMotorOcr.ValorPorcentaje(k.Texto))).ToList()
                    If filtrados.Count > 0 Then cands = filtrados
                End If
                ' Picks the candidate nearest the template centre by the weighted distance.
                Return cands.OrderBy(Function(k) Distancia(k.Centro, ancla)).First().Texto
            End If
            ' With no typed candidate even in the wider area, the raw words of the narrow zone are
            ' returned as they are.
            If enZona.Count > 0 Then Return String.Join(" ", enZona.Select(Function(p) p.Texto))
        Next
        Return ""
    End Function

End Module
