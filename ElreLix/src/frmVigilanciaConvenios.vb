' Lists the agreement publications stored in rrhh_convenios_boe and fills that table from the BOE
' open-data daily summary for each day in a chosen range. buscar walks the days in order, fetches
' each summary through sumario, keeps items whose title holds any keyword, ties them to a row of
' rrhh_convenios by code or name words, inserts identifiers not yet stored and copies the link
' onto the matched agreement. The buscando flag is shared: it blocks a second search and stops the
' form closing while one runs. Grid edits such as the reviewed mark or the assigned agreement are
' saved on close.
Imports System.ComponentModel
Imports System.Net.Http
Imports System.Xml.Linq

Public Class frmVigilanciaConvenios
    Public Sub New()
        InitializeComponent()
        estiloAsesoria(Me)

        ' Los últimos 30 días por defecto: el intervalo se consulta día a día;
        ' mantenerlo corto acota los tiempos de espera.
        dtHasta.Value = Date.Today
        dtDesde.Value = Date.Today.AddDays(-30)

        With grilla
            .Titulo = "Publicaciones detectadas"
            .Tabla = "rrhh_convenios_boe"
            .BaseDatos = bdComunServer
            .Orden = "fecha DESC, id DESC"
            .Rejilla.AllowUserToAddRows = False
            .Titulos("identificador") = "Identificador"
            .Titulos("fecha") = "Fecha"
            .Titulos("departamento") = "Departamento"
            .Titulos("titulo") = "Título"
            .Titulos("urlHtml") = "Enlace"
            .Titulos("idconvenio") = "Convenio nuestro"
            .Titulos("revisado") = "Revisado"
            .ColumnasOcultas.Add("urlPdf")
            .Anchos("titulo") = 620
            .Anchos("departamento") = 160
            .Anchos("urlHtml") = 120
            ' Desplegable para asignar a qué convenio nuestro corresponde
            ' cada publicación.
            Try
                ' The list is read once here, so agreements added later only appear in the
                ' drop-down after the form is reopened.
                .Desplegable("idconvenio", consultar("SELECT id, nombre FROM rrhh_convenios ORDER BY nombre", bdComunServer), "id", "nombre", "")
            Catch ex As Exception
                ' Tabla de convenios inaccesible: la columna queda como libre.
            End Try
        End With

        AddHandler grilla.Rejilla.CellDoubleClick, Sub(s, e) abrir()
        AddHandler btnBuscar.Click, Sub() buscar()
        AddHandler btnAbrir.Click, Sub() abrir()
        AddHandler chPendientes.CheckedChanged, Sub() recargar()
        AddHandler Load, Sub() recargar()
        ' Closing is refused while a search awaits, because the loop keeps writing to lbEstado and
        ' the database after each await; otherwise unsaved grid edits are stored before the form
        ' goes.
        AddHandler FormClosing, Sub(s, e)
                                    If buscando Then
                                        e.Cancel = True
                                        Return
                                    End If
                                    If grilla.HayCambios() Then
                                        grilla.Guardar()
                                    End If
                                End Sub
    End Sub

    Private Sub recargar()
        ' Checked shows only unreviewed rows; an empty filter shows them all.
        grilla.FiltroExtra = If(chPendientes.Checked, "revisado=0", "")
        grilla.Cargar()
        ' Datos is null-checked, so the count is left blank if nothing was loaded.
        lbEstado.Text = $"{grilla.Datos?.Rows.Count} publicaciones. Marque «Revisado» y pulse Guardar cuando las haya visto; asigne el convenio para dejar constancia."
    End Sub

    Private Sub abrir()
        Dim fila = grilla.FilaActual
        If fila Is Nothing Then Exit Sub
        ' The HTML link is preferred and the PDF link is the fallback; if both are empty nothing
        ' opens.
        Dim url As String = fila.Item("urlHtml").ToString
        If url = "" Then url = fila.Item("urlPdf").ToString
        If url = "" Then Exit Sub
        Try
            ' UseShellExecute hands the URL to the system's default handler instead of treating it
            ' as an executable path.
            Process.Start(New ProcessStartInfo(url) With {.UseShellExecute = True})
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Aviso")
        End Try
    End Sub

    '--- Consulta a la API pública de Datos Abiertos del BOE --------------------

    'El sumario de un día se pide a
    'https://www.boe.es/datosabiertos/api/boe/sumario/AAAAMMDD.
    Private Shared ReadOnly http As New HttpClient With {.Timeout = TimeSpan.FromSeconds(30)}
    Private buscando As Boolean

    Private Async Sub buscar()
        If buscando Then Exit Sub
        ' For example, "Salario; Hostelería ;" gives ["salario", "hostelería"]; with no keyword
        ' left the search does not start.
        Dim claves = txtClaves.Text.Split(";"c).Select(Function(x) x.Trim.ToLower).Where(Function(x) x <> "").ToList
        If claves.Count = 0 Then Exit Sub
        Dim desde = dtDesde.Value.Date
        Dim hasta = dtHasta.Value.Date
        ' If hasta is before desde the difference is negative, the check passes, the loop never
        ' runs and zero summaries are reported.
        If (hasta - desde).TotalDays > 366 Then
            MsgBox("Busque como máximo un año de una vez.", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        'Los nombres de convenio de la tabla marcan cuándo un sumario se parece
        'a lo nuestro. Se toman las palabras de más de cuatro letras del nombre,
        'salvo "convenio" y "colectivo".
        Dim convenios As New List(Of (id As Integer, codigo As String, palabras As List(Of String)))
        For Each fila As DataRow In consultar("SELECT id, codigo, nombre FROM rrhh_convenios", bdComunServer).Rows
            ' For example, "Convenio colectivo de hostelería (Madrid)" yields ["hostelería",
            ' "madrid"]: short words and the two excluded ones drop out.
            Dim palabras = fila.Item("nombre").ToString.ToLower.Split({" "c, ","c, "."c, "("c, ")"c}, StringSplitOptions.RemoveEmptyEntries).Where(Function(x) x.Length > 4 AndAlso x <> "convenio" AndAlso x <> "colectivo").ToList
            convenios.Add((CInt(fila.Item("id")), fila.Item("codigo").ToString.Trim, palabras))
        Next

        buscando = True
        UseWaitCursor = True
        Dim nuevas = 0
        Dim analizados = 0
        Try
            Dim dia = desde
            Do While dia <= hasta
                lbEstado.Text = $"Consultando el BOE del {dia:dd/MM/yyyy}..."
                lbEstado.Refresh()
                ' Nothing means the day has no summary; it is skipped and not counted as analysed.
                Dim documento = Await sumario(dia)
                If documento IsNot Nothing Then
                    analizados += 1
                    ' Items are found at any depth by local name, so XML namespaces don't matter.
                    For Each item In documento.Descendants.Where(Function(x) x.Name.LocalName = "item")
                        ' El título se compara en minúsculas con las palabras buscadas.
                        Dim titulo = hijo(item, "titulo")
                        Dim normal = titulo.ToLower
                        If Not claves.Any(Function(c) normal.Contains(c)) Then Continue For
                        Dim identificador = hijo(item, "identificador")
                        If identificador = "" Then Continue For
                        ' The department is the nombre attribute of the nearest enclosing
                        ' departamento element, or "" when there is none.
                        Dim departamento = item.Ancestors.FirstOrDefault(Function(x) x.Name.LocalName = "departamento")?.Attribute("nombre")?.Value
                        departamento = If(departamento, "")
                        Dim urlHtml = hijo(item, "url_html")
                        Dim urlPdf = hijo(item, "url_pdf")

                        'La correspondencia con nuestros convenios se busca por el
                        'código, si aparece en el título, y si no por las palabras
                        'del nombre (al menos dos, todas presentes). Si nada
                        'coincide, se deja sin asignar.
                        Dim idconvenio As Integer = 0
                        ' The first agreement that matches, in query order, wins. A code is
                        ' compared case-sensitively against the original title, so a code found
                        ' there matches at once; otherwise every name word, and at least two of
                        ' them, must appear in the lowercased title.
                        For Each c In convenios
                            If c.codigo = "" OrElse Not titulo.Contains(c.codigo) Then
                                If c.palabras.Count < 2 Then Continue For
                                If Not c.palabras.All(Function(w) normal.Contains(w)) Then Continue For
                            End If
                            idconvenio = c.id : Exit For
                        Next

                        ' Publications already stored are skipped, so repeating a range inserts
                        ' nothing and does not touch the agreement's link again.
                        If consultar("SELECT id FROM rrhh_convenios_boe WHERE identificador=" & GrillaTabla.SqlValor(identificador), bdComunServer).Rows.Count > 0 Then Continue For
                        ' revisado 0 puts the row under the pending filter, idconvenio 0 leaves it
                        ' unassigned, and only the department and URLs are clipped to their
                        ' lengths.
                        execSql("INSERT INTO rrhh_convenios_boe (identificador, fecha, departamento, titulo, urlHtml, urlPdf, idconvenio, revisado) VALUES (" & GrillaTabla.SqlValor(identificador) & ", " & GrillaTabla.SqlValor(dia) & ", " & GrillaTabla.SqlValor(recortar(departamento, 255)) & ", " & GrillaTabla.SqlValor(titulo) & ", " & GrillaTabla.SqlValor(recortar(urlHtml, 500)) & ", " & GrillaTabla.SqlValor(recortar(urlPdf, 500)) & ", " & idconvenio & ", 0)", bdComunServer)
                        nuevas += 1
                        'El enlace de la publicación se deja donde el operador ya
                        'lo mira: el convenio.
                        If idconvenio > 0 Then
                            ' Days run in ascending order, so a later publication for the same
                            ' agreement overwrites the link and date written by an earlier one.
                            execSql("UPDATE rrhh_convenios SET url=" & GrillaTabla.SqlValor(recortar(If(urlHtml <> "", urlHtml, urlPdf), 500)) & ", fechaPublicacion=" & GrillaTabla.SqlValor(dia) & " WHERE id=" & idconvenio, bdComunServer)
                        End If
                    Next
                End If
                ' Both ends of the range are included.
                dia = dia.AddDays(1)
            Loop
        Catch ex As Exception
            ' Any failure stops the remaining days; rows inserted before it stay in the table.
            MsgBox("Error al consultar el BOE: " & ex.Message, MsgBoxStyle.Exclamation, "Aviso")
        Finally
            ' Reset in Finally so a failed search does not leave the form locked against closing
            ' or searching again.
            buscando = False
            UseWaitCursor = False
        End Try

        recargar()
        ' The counts are put before the text recargar has just written.
        lbEstado.Text = $"BOE consultado: {analizados} sumarios. {nuevas} publicaciones nuevas. " & lbEstado.Text
        If nuevas > 0 Then MsgBox($"{nuevas} publicaciones nuevas sobre convenios. Revise las marcadas con un convenio nuestro: puede haber tablas salariales nuevas.", MsgBoxStyle.Information, "BOE")
    End Sub

    Private Shared Async Function sumario(dia As Date) As Task(Of XDocument)
        ' The day is formatted as four-digit year, two-digit month and two-digit day to form the
        ' summary path.
        Using pedido As New HttpRequestMessage(HttpMethod.Get, "https://www.boe.es/datosabiertos/api/boe/sumario/" & dia.ToString("yyyyMMdd"))
            pedido.Headers.Accept.ParseAdd("application/xml")
            Using respuesta = Await http.SendAsync(pedido)
                ' A missing day returns Nothing; any other non-success status throws and ends the
                ' search in buscar.
                If respuesta.StatusCode = Net.HttpStatusCode.NotFound Then Return Nothing
                respuesta.EnsureSuccessStatusCode()
                Return XDocument.Parse(Await respuesta.Content.ReadAsStringAsync)
            End Using
        End Using
    End Function

    Private Shared Function hijo(e As XElement, nombre As String) As String
        ' Only direct children are searched, by local name; the result is the trimmed text, or ""
        ' when the child is absent.
        Dim n = e.Elements.FirstOrDefault(Function(x) x.Name.LocalName = nombre)
        Return If(n IsNot Nothing, n.Value.Trim, "")
    End Function

    Private Shared Function recortar(texto As String, largo As Integer) As String
        ' Null becomes ""; a 600-character text with largo 500 keeps its first 500 characters, and
        ' shorter text is returned unchanged.
        Return If(texto Is Nothing, "", If(texto.Length > largo, texto.Substring(0, largo), texto))
    End Function

End Class
