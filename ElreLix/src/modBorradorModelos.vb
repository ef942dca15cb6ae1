' Builds a printable draft of the open model screen and shows it in a print preview or writes it
' to a PDF. A toolbar split button calls Imprimir. Imprimir flattens the screen into a list of
' blocks: a title and text lines, then a table copied from the model's grid, one table or image
' per tab, or a single bitmap capture. One routine, ImprimirPagina, lays those blocks out for the
' preview, the printer and the PDF. It carries its progress between pages in an EstadoImpresion,
' which must be reset with Reiniciar before each pass.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO

Module modBorradorModelos
    '  Utilidad unica de impresion del borrador de los modelos fiscales.
    '  El borrador es un espejo de lo que el usuario ve en pantalla: la rejilla del modelo,
    '  las pestanas (como tabla o como imagen) o una captura del listado. Nada del documento
    '  se calcula aqui. Se presenta en vista previa, se imprime o se guarda en PDF.

    '-----------------------------------------------------------------------------------------------------------------------
    '   BOTON DE LA BARRA DEL MODELO
    '-----------------------------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Agrega a la barra del modelo el boton "Imprimir borrador", detras del de presentacion
    ''' telematica si existe. El boton abre la vista previa; la flecha ofrece ademas
    ''' "Guardar en PDF".
    ''' </summary>
    Sub AgregarBoton(barra As ToolStrip, origen As Func(Of Control))

        ' Exits on a missing toolbar, or when a button with this key is already present, so
        ' repeated calls on the same toolbar add only one button.
        If barra Is Nothing OrElse barra.Items.ContainsKey("btnImprimirBorrador") Then Exit Sub

        Dim btn As New ToolStripSplitButton("Imprimir borrador") With {
            .Name = "btnImprimirBorrador",
            .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText,
            .Image = IconoImpresora(),
            .ToolTipText = "Vista previa e impresión de un borrador del modelo. En la flecha: guardarlo en PDF."
        }

        ' Shared by the button face and both menu items. The origin delegate is called again on
        ' every click, so the draft reflects whatever control it returns at that moment. An
        ' exception from the delegate is treated like having nothing to print.
        Dim lanzar = Sub(enPdf As Boolean)
                         Dim actual As Control = Nothing
                         Try
                             actual = origen()
                         Catch
                         End Try
                         ' An empty Panel counts as nothing selected, just like a Nothing result
                         ' from the delegate.
                         If actual Is Nothing OrElse (actual.Controls.Count = 0 AndAlso TypeOf actual Is Panel) Then
                             MsgBox("Seleccione primero el periodo o el modelo que quiere imprimir.", MsgBoxStyle.Information, "Imprimir borrador")
                             Return
                         End If
                         ' The toolbar's own form is passed as the screen, which supplies the
                         ' title fallback, the year field and the company line.
                         Imprimir(actual, barra.FindForm(), enPdf)
                     End Sub

        AddHandler btn.ButtonClick, Sub() lanzar(False)
        Dim itemVista As New ToolStripMenuItem("Vista previa / imprimir")
        AddHandler itemVista.Click, Sub() lanzar(False)
        Dim itemPdf As New ToolStripMenuItem("Guardar en PDF...")
        AddHandler itemPdf.Click, Sub() lanzar(True)
        btn.DropDownItems.Add(itemVista)
        btn.DropDownItems.Add(itemPdf)

        ' IndexOfKey gives -1 when no item has that key, and then the button is appended at the
        ' end of the toolbar.
        Dim idx As Integer = barra.Items.IndexOfKey("btnPresentacionTemenatica")
        If idx >= 0 Then
            barra.Items.Insert(idx + 1, btn)
        Else
            barra.Items.Add(btn)
        End If

    End Sub

    '  Icono 16x16 del borrador (impresora en miniatura, dibujada con GDI).
    Private Function IconoImpresora() As Bitmap

        ' Coordinates are pixels inside the 16x16 bitmap. The body overlaps the tray, and the
        ' front sheet overlaps the body, so the fill order decides what stays visible.
        Dim bmp As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.SmoothingMode = SmoothingMode.None
            Using pen As New Pen(Color.FromArgb(60, 60, 60)), papel As New SolidBrush(Color.White), sombra As New SolidBrush(Color.FromArgb(200, 200, 200))
                g.FillRectangle(papel, 4, 1, 8, 5)
                g.DrawRectangle(pen, 4, 1, 8, 5)               '   bandeja de papel superior
                g.FillRectangle(sombra, 1, 6, 14, 6)
                g.DrawRectangle(pen, 1, 6, 14, 6)               '   cuerpo de la impresora
                g.FillRectangle(papel, 4, 10, 8, 5)
                g.DrawRectangle(pen, 4, 10, 8, 5)               '   hoja que asoma por delante
                g.DrawLine(pen, 6, 12, 10, 12)                  '   linea de la hoja
            End Using
        End Using

        Return bmp

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    '   PUNTO DE ENTRADA
    '-----------------------------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Construye el borrador del modelo abierto y lo presenta: vista previa o, con enPdf,
    ''' un PDF guardado en el disco. El contenido sale de la rejilla del modelo, de sus
    ''' pestanas o, si no hay ninguna de las dos, de una captura en imagen.
    ''' </summary>
    ''' <param name="origen">Control desde el que se imprime.</param>
    ''' <param name="pantalla">Formulario del modelo.</param>
    ''' <param name="enPdf">Si es cierto guarda el PDF en vez de abrir la vista previa.</param>
    Sub Imprimir(origen As Control, Optional pantalla As Form = Nothing, Optional enPdf As Boolean = False)

        ' The cursor is put back on the error path and again before presenting, because the
        ' preview and save dialogs that follow are modal.
        Dim puntero = Cursor.Current
        Cursor.Current = Cursors.WaitCursor

        Dim bloques As New List(Of Bloque)
        ' Computed outside the Try because the same title is used later for the preview caption,
        ' the PDF file name and every page footer.
        Dim titulo As String = TituloModelo(origen, pantalla)

        Try
            ' These three header blocks open every draft, whichever content source follows.
            bloques.Add(New BloqueTitulo With {.Texto = "BORRADOR - " & titulo})
            bloques.Add(New BloqueTexto With {.Texto = DatosEmpresa(pantalla)})
            bloques.Add(New BloqueTexto With {.Texto = "Impreso el " & Date.Now.ToString("dd/MM/yyyy HH:mm") & ". Documento sin validez para su presentación."})

            '  primero el modelo con rejilla; si no lo hay, las pestanas; si no, una captura
            Dim modelo As frmModeloAeat = Buscar(Of frmModeloAeat)(origen)

            If modelo IsNot Nothing Then

                ' A grid-based model takes priority even when the origin also contains tabs,
                ' because the grid form is searched for first.
                AñadirModeloComun(modelo, bloques)

            Else

                Dim pestañas As TabControl = Buscar(Of TabControl)(origen)
                If pestañas IsNot Nothing Then
                    AñadirPestañas(pestañas, bloques)
                Else
                    '   Listado o presentacion de una sola pagina: se dibuja en imagen
                    Dim listado As Control = If(TypeOf origen Is Panel AndAlso origen.Controls.Count = 1, origen.Controls(0), origen)
                    bloques.Add(New BloqueImagen With {.Imagen = RenderizarCompleto(listado)})
                End If

            End If
        Catch ex As Exception
            Cursor.Current = puntero
            ' Any failure while gathering content stops here with a message, and nothing is
            ' previewed or saved.
            MsgBox("No se ha podido preparar el borrador:" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Imprimir borrador")
            Exit Sub
        End Try

        Cursor.Current = puntero

        ' In the preview path, MostrarVistaPrevia releases the bitmaps after its dialog closes.
        ' Here the Finally does it, even when GuardarPdf throws.
        If enPdf Then
            Try
                GuardarPdf(titulo, bloques)
            Finally
                '   las capturas se liberan aunque falle el PDF
                For Each img As BloqueImagen In bloques.OfType(Of BloqueImagen)()
                    img.Imagen.Dispose()
                Next
            End Try
        Else
            MostrarVistaPrevia(titulo, bloques)
        End If

    End Sub

    ''' <summary>
    ''' Depth-first search: returns the root itself if it matches. Otherwise it returns the first
    ''' match found walking children in collection order, or Nothing when no descendant is of type
    ''' T.
    ''' </summary>
    Private Function Buscar(Of T As Control)(raiz As Control) As T

        If TypeOf raiz Is T Then Return DirectCast(raiz, T)

        For Each ctl As Control In raiz.Controls
            Dim encontrado = Buscar(Of T)(ctl)
            If encontrado IsNot Nothing Then Return encontrado
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Tried in order: the first child of a Panel origin, the origin, then the form. The first name
    ''' that matches "frm", then non-digits, then three digits, gives the title. For example,
    ''' frmModelo303 yields "Modelo 303", and frmM1234 yields "Modelo 123", because only three
    ''' digits are captured.
    ''' </summary>
    Private Function TituloModelo(origen As Control, pantalla As Form) As String

        Dim candidatos As New List(Of String)

        If TypeOf origen Is Panel AndAlso origen.Controls.Count > 0 Then candidatos.Add(origen.Controls(0).Name)
        candidatos.Add(origen.Name)

        If pantalla IsNot Nothing Then candidatos.Add(pantalla.Name)

        For Each nombre In candidatos
            Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(If(nombre, ""), "^frm\D*(\d{3})")
            If m.Success Then Return "Modelo " & m.Groups(1).Value
        Next

        ' Without a matching name, the form caption is used, or the plain word Modelo when there
        ' is no form.
        Return If(pantalla IsNot Nothing, pantalla.Text, "Modelo")

    End Function

    Private Function DatosEmpresa(pantalla As Form) As String

        Dim s As String = ""

        Try
            ' Produces the cif, two spaces, then "surnames, name", or just the name when both
            ' surnames are blank. Any exception reading RWEMPRESA leaves the string empty, and the
            ' year may still be appended below.
            Dim apellidos As String = (RWEMPRESA("apellido1").ToString.Trim & " " & RWEMPRESA("apellido2").ToString.Trim).Trim
            Dim nombre As String = RWEMPRESA("nombre").ToString.Trim
            s = RWEMPRESA("cif").ToString & "  " & If(apellidos <> "", apellidos & ", " & nombre, nombre)
        Catch
        End Try

        If pantalla IsNot Nothing Then
            ' Searches the whole form recursively for a control named udEjercicio. The year is
            ' added only when that control is a NumericUpDown, and its value is formatted without
            ' decimals.
            Dim ejercicios = TryCast(pantalla.Controls.Find("udEjercicio", True).FirstOrDefault, NumericUpDown)
            If ejercicios IsNot Nothing Then s &= "   -   Ejercicio " & ejercicios.Value.ToString("0")
        End If

        Return s

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    '   MODELO CON REJILLA DE CASILLAS (frmModeloAeat)
    '-----------------------------------------------------------------------------------------------------------------------

    Private Sub AñadirModeloComun(frm As frmModeloAeat, bloques As List(Of Bloque))

        ' Bold heading taken from the form's period and year text boxes.
        bloques.Add(New BloqueTexto With {.Texto = "Periodo: " & frm.txtPeriodo.Text & "   -   Ejercicio: " & frm.txtEjercicio.Text, .Negrita = True})

        Dim rejilla As DataGridView = frm.dgvCasillas
        ' Only visible columns, ordered by DisplayIndex, so the printed order matches what the
        ' user sees on screen.
        Dim columnas As List(Of DataGridViewColumn) = rejilla.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
        ' Anchos are relative weights rather than widths. For example, concept, Nº and two amount
        ' columns give 4.5+0.55+1.4+1.4 = 7.85. DibujarTabla then gives the concept column
        ' 4.5/7.85, about 57 percent of the printable width. A column is right aligned when either
        ' its own style or its inherited style is MiddleRight.
        Dim tabla As New BloqueTabla With {
            .Cabeceras = columnas.Select(Function(c) c.HeaderText).ToArray,
            .Anchos = columnas.Select(Function(c) If(c Is frm.colConcepto, 4.5F, If(c.HeaderText = "Nº", 0.55F, 1.4F))).ToArray,
            .Derecha = columnas.Select(Function(c) c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight OrElse c.InheritedStyle.Alignment = DataGridViewContentAlignment.MiddleRight).ToArray
        }

        For Each fila As DataGridViewRow In rejilla.Rows

            ' Cells are read by column Index but placed in DisplayIndex order. FormattedValue
            ' gives the text exactly as the grid displays it.
            Dim celdas As String() = columnas.Select(Function(c) Convert.ToString(fila.Cells(c.Index).FormattedValue)).ToArray

            ' Rows without a Tag become section headings that print only their first visible cell
            ' across the whole width. Among the other rows, those with a bold default font are
            ' printed shaded and bold.
            Dim esApartado As Boolean = (fila.Tag Is Nothing)
            tabla.Filas.Add(New FilaTabla With {.Celdas = celdas, .Apartado = esApartado, .Destacada = (Not esApartado AndAlso fila.DefaultCellStyle.Font IsNot Nothing AndAlso fila.DefaultCellStyle.Font.Bold)})

        Next

        bloques.Add(tabla)

        ' After the table come the result line and payment method, then IBAN and warnings, each
        ' only when its text is not blank.
        bloques.Add(New BloqueTexto With {.Texto = frm.lbTituloResultado.Text & ":  " & frm.lbResultado.Text, .Negrita = True})
        bloques.Add(New BloqueTexto With {.Texto = "Forma de pago: " & Convert.ToString(frm.cbForma.SelectedItem)})
        If frm.txtIban.Text.Trim <> "" Then bloques.Add(New BloqueTexto With {.Texto = "IBAN: " & frm.txtIban.Text})
        If frm.lbAvisos.Text.Trim <> "" Then bloques.Add(New BloqueTexto With {.Texto = "Avisos: " & frm.lbAvisos.Text})

    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    '   MODELOS CON PESTAÑAS: UN APARTADO POR PESTAÑA, CON EL TEXTO DE LA PROPIA PESTAÑA.
    '   SI LA PESTAÑA ES UNA LISTA SIMPLE SE COPIA COMO TABLA; SI NO, COMO IMAGEN.
    '-----------------------------------------------------------------------------------------------------------------------

    Private Sub AñadirPestañas(pestañas As TabControl, bloques As List(Of Bloque))

        ' Each tab is selected in turn, and DoEvents lets it lay out and paint before it is read
        ' or captured. The Finally restores the tab the user had open, even if a capture fails.
        Dim pestañaActiva As Integer = pestañas.SelectedIndex

        Try

            For i As Integer = 0 To pestañas.TabPages.Count - 1

                Dim pestaña As TabPage = pestañas.TabPages(i)
                pestañas.SelectedIndex = i : Application.DoEvents()
                bloques.Add(New BloqueTexto With {.Texto = pestaña.Text, .Negrita = True})

                Dim lista As ListView = pestaña.Controls.OfType(Of ListView).FirstOrDefault
                ' A tab is copied as a table only when it has a ListView and at most two controls
                ' in total. Anything richer is captured as a bitmap.
                If lista IsNot Nothing AndAlso pestaña.Controls.Count <= 2 Then
                    bloques.Add(TablaDeLista(lista))
                Else
                    bloques.Add(New BloqueImagen With {.Imagen = RenderizarCompleto(pestaña)})
                End If

            Next

        Finally
            pestañas.SelectedIndex = pestañaActiva
        End Try

    End Sub

    Private Function TablaDeLista(lista As ListView) As BloqueTabla

        ' Columns two pixels wide or narrower are treated as hidden. The remaining pixel widths
        ' become relative weights, with a floor of 20 so very narrow columns still get some room.
        Dim visibles As List(Of ColumnHeader) = lista.Columns.Cast(Of ColumnHeader).Where(Function(c) c.Width > 2).OrderBy(Function(c) c.DisplayIndex).ToList

        Dim tabla As New BloqueTabla With {
            .Cabeceras = visibles.Select(Function(c) c.Text).ToArray,
            .Anchos = visibles.Select(Function(c) CSng(Math.Max(c.Width, 20))).ToArray,
            .Derecha = visibles.Select(Function(c) c.TextAlign = HorizontalAlignment.Right).ToArray
        }

        For Each fila As ListViewItem In lista.Items
            ' Subitems are read by the column's Index. A row with fewer subitems than that index
            ' gets empty cells for the missing ones.
            Dim celdas As String() = visibles.Select(Function(c) If(c.Index < fila.SubItems.Count, fila.SubItems(c.Index).Text, "")).ToArray
            tabla.Filas.Add(New FilaTabla With {.Celdas = celdas})
        Next

        ' An empty list still prints one row. Marking it Apartado makes DibujarTabla draw its
        ' single cell across the full width instead of in the first column.
        If tabla.Filas.Count = 0 Then tabla.Filas.Add(New FilaTabla With {.Celdas = {"(sin datos)"}, .Apartado = True})

        Return tabla

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    '   VOLCADO A BITMAP
    '-----------------------------------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Dibuja el control en un bitmap. Si el control se desplaza (AutoScroll), el bitmap
    ''' abarca toda su superficie y no solo la parte visible.
    ''' </summary>
    Private Function RenderizarCompleto(c As Control) As Bitmap

        ' Controls without AutoScroll are drawn as they are, at client size, with DrawToBitmap.
        ' AutoScroll containers are composed by hand, child by child, over their whole scrollable
        ' surface.
        Dim contenedor As ScrollableControl = TryCast(c, ScrollableControl)
        Dim ancho As Integer = c.ClientSize.Width
        Dim alto As Integer = c.ClientSize.Height

        Dim sigueElScroll As Boolean = contenedor IsNot Nothing AndAlso contenedor.AutoScroll

        If sigueElScroll Then

            ' DisplayRectangle spans the full scrollable surface. For example, a 400x300 panel
            ' whose children reach 1200 units down yields a 400x1200 bitmap.
            ancho = Math.Max(ancho, contenedor.DisplayRectangle.Width)
            alto = Math.Max(alto, contenedor.DisplayRectangle.Height)
        End If
        ' Bitmap throws on a zero dimension, so a collapsed control still gets a 1x1 image.
        ancho = Math.Max(ancho, 1) : alto = Math.Max(alto, 1)

        Dim bmp As Bitmap

        If Not sigueElScroll Then

            bmp = New Bitmap(ancho, alto)
            c.DrawToBitmap(bmp, New Rectangle(0, 0, ancho, alto))

        Else

            bmp = New Bitmap(ancho, alto)
            Using g As Graphics = Graphics.FromImage(bmp)

                ' A transparent back colour would leave the capture transparent, so white is
                ' painted instead.
                g.Clear(If(c.BackColor.A = 0, Color.White, c.BackColor))
                If c.BackgroundImage IsNot Nothing Then
                    If c.BackgroundImageLayout = ImageLayout.Stretch OrElse c.BackgroundImageLayout = ImageLayout.Zoom Then
                        g.DrawImage(c.BackgroundImage, 0, 0, ancho, alto)
                    Else
                        ' Layouts other than Stretch and Zoom are drawn once, at natural size, in
                        ' the top-left corner.
                        g.DrawImage(c.BackgroundImage, 0, 0, c.BackgroundImage.Width, c.BackgroundImage.Height)
                    End If
                End If

                '   cada hijo visible se dibuja en su sitio, descontando el desplazamiento
                Dim pos As Point = contenedor.AutoScrollPosition
                ' The last control in the collection sits furthest back in the z-order. Painting
                ' from the end puts front controls on top.
                For i = c.Controls.Count - 1 To 0 Step -1 '   primero el del fondo
                    Dim hijo As Control = c.Controls(i)
                    If hijo.Visible AndAlso hijo.Width > 0 AndAlso hijo.Height > 0 Then

                        ' Recursion expands nested scrolling panels in full too. Each child's
                        ' bitmap is disposed as soon as it has been copied.
                        Using parte As Bitmap = RenderizarCompleto(hijo)
                            g.DrawImage(parte, hijo.Left - pos.X, hijo.Top - pos.Y, parte.Width, parte.Height)
                        End Using
                    End If
                Next

            End Using

        End If

        Return bmp

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    '   VISTA PREVIA E IMPRESION
    '-----------------------------------------------------------------------------------------------------------------------

    Private Sub MostrarVistaPrevia(titulo As String, bloques As List(Of Bloque))

        ' Pagination state lives outside the handlers, so it persists across PrintPage calls of
        ' one pass.
        Dim estado As New EstadoImpresion With {.Bloques = bloques, .Titulo = titulo}

        Using pd As New PrintDocument()
            pd.DocumentName = "Borrador " & titulo
            ' Margins are in hundredths of an inch. The extra 10 at the bottom holds the footer,
            ' drawn 15 units below MarginBounds.
            pd.DefaultPageSettings.Margins = New Margins(40, 40, 40, 50)
            ' Orientation is decided once, from the first image, and applies to every page.
            If Apaisado(bloques) Then pd.DefaultPageSettings.Landscape = True '   capturas anchas: pagina apaisada
            ' BeginPrint resets the counters at the start of every rendering pass. Without it, a
            ' second pass, such as printing after the preview has drawn its pages, would begin
            ' where the previous one ended.
            AddHandler pd.BeginPrint, Sub() Reiniciar(estado)
            AddHandler pd.PrintPage, Sub(s, e) ImprimirPagina(estado, e)

            Using vistaPrevia As New PrintPreviewDialog()
                vistaPrevia.Document = pd
                vistaPrevia.Text = "Borrador - " & titulo
                vistaPrevia.WindowState = FormWindowState.Maximized
                vistaPrevia.ShowIcon = False
                vistaPrevia.UseAntiAlias = True
                ' The extra button is added only if the dialog exposes a ToolStrip among its
                ' top-level controls. Otherwise the preview opens without it.
                Dim barra As ToolStrip = vistaPrevia.Controls.OfType(Of ToolStrip).FirstOrDefault
                If barra IsNot Nothing Then

                    Dim btnPdf As New ToolStripButton("Guardar en PDF") With {
                        .DisplayStyle = ToolStripItemDisplayStyle.Text,
                        .Font = New Font(barra.Font, FontStyle.Bold)
                    }
                    ' Saves from the same block list, which stays alive while the dialog is open.
                    ' GuardarPdf builds its own EstadoImpresion, so the preview's pagination is
                    ' not disturbed.
                    AddHandler btnPdf.Click, Sub() GuardarPdf(titulo, bloques)
                    barra.Items.Insert(0, btnPdf)
                    barra.Items.Insert(1, New ToolStripSeparator)

                End If
                vistaPrevia.ShowDialog()
            End Using
        End Using

        '   las capturas solo sirven para construir el documento
        For Each img As BloqueImagen In bloques.OfType(Of BloqueImagen)()
            img.Imagen.Dispose()
        Next

    End Sub

    ''' <summary>
    ''' Landscape when the first image is more than 15 percent wider than tall. For example,
    ''' 1200x1000 is landscape because 1200 &gt; 1150, while 1100x1000 stays portrait. A draft with
    ''' no image is always portrait.
    ''' </summary>
    Private Function Apaisado(bloques As List(Of Bloque)) As Boolean

        Dim primeraImagen As BloqueImagen = bloques.OfType(Of BloqueImagen)().FirstOrDefault

        Return primeraImagen IsNot Nothing AndAlso primeraImagen.Imagen.Width > primeraImagen.Imagen.Height * 1.15

    End Function

    '   PRESENTACION EN PDF

    Private Sub GuardarPdf(titulo As String, bloques As List(Of Bloque))

        Dim rutaPdf As String
        Using sfd As New SaveFileDialog()
            sfd.Title = "Guardar borrador en PDF"
            sfd.Filter = "Documento PDF (*.pdf)|*.pdf"
            Dim cif As String = ""
            Try
                cif = " " & RWEMPRESA("cif").ToString
            Catch
            End Try
            ' Characters invalid in file names are removed by splitting on them and joining the
            ' pieces. The cif is included only when it can be read.
            sfd.FileName = String.Concat(("Borrador " & titulo & cif & " " & Date.Now.ToString("yyyy-MM-dd")).Split(Path.GetInvalidFileNameChars)) & ".pdf"
            sfd.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            If sfd.ShowDialog <> DialogResult.OK Then Exit Sub
            rutaPdf = sfd.FileName
        End Using

        '   pagina A4 (vertical o apaisada) en centesimas de pulgada; cada pagina se dibuja
        '   al doble de escala en un bitmap para que salga nitida en el PDF
        Dim esApaisado As Boolean = Apaisado(bloques)
        ' A4 in hundredths of an inch, 8.27 by 11.69, swapped for landscape.
        Dim anchoPagina As Integer = If(esApaisado, 1169, 827)
        Dim altoPagina As Integer = If(esApaisado, 827, 1169)
        ' Mirrors the preview margins: 40 left, right and top, and 50 at the bottom (40 + 50 =
        ' 90).
        Dim area As New Rectangle(40, 40, anchoPagina - 80, altoPagina - 90)

        Dim estado As New EstadoImpresion With {.Bloques = bloques, .Titulo = titulo}
        ' Resets the fresh state explicitly, because no BeginPrint event fires on this path.
        Reiniciar(estado)

        Cursor.Current = Cursors.WaitCursor
        Try
            Using escritor As New iText.Kernel.Pdf.PdfWriter(rutaPdf)
                Using pdf As New iText.Kernel.Pdf.PdfDocument(escritor)

                    Dim paginaPdf As iText.Kernel.Geom.PageSize = If(esApaisado, iText.Kernel.Geom.PageSize.A4.Rotate, iText.Kernel.Geom.PageSize.A4)

                    Dim quedaPagina As Boolean = True

                    Dim n As Integer = 0
                    ' Stops when ImprimirPagina reports no more pages, or after 500 pages at most.
                    Do While quedaPagina AndAlso n < 500
                        ' The bitmap is twice the page size, and ScaleTransform(2, 2) lets
                        ' ImprimirPagina keep drawing in page units while each unit covers two
                        ' pixels.
                        Using pagina As New Bitmap(anchoPagina * 2, altoPagina * 2)
                            pagina.SetResolution(100, 100)
                            Using g As Graphics = Graphics.FromImage(pagina)

                                g.Clear(Color.White)
                                g.ScaleTransform(2, 2)
                                g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
                                g.SmoothingMode = SmoothingMode.AntiAlias

                                ' Builds the same arguments a printer would pass: MarginBounds is
                                ' the area and PageBounds the whole page. That way the footer and
                                ' the centred watermark land where they do in the preview.
                                Dim arg As New PrintPageEventArgs(g, area, New Rectangle(0, 0, anchoPagina, altoPagina), New PageSettings)

                                ImprimirPagina(estado, arg)
                                quedaPagina = arg.HasMorePages
                            End Using

                            Using ms As New MemoryStream()
                                ' Each page becomes a PNG placed on a new A4 PDF page, fitted to
                                ' the full page rectangle.
                                pagina.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                                Dim page As iText.Kernel.Pdf.PdfPage = pdf.AddNewPage(paginaPdf)
                                Dim lienzo As New iText.Kernel.Pdf.Canvas.PdfCanvas(page)
                                lienzo.AddImageFittedIntoRectangle(iText.IO.Image.ImageDataFactory.Create(ms.ToArray), paginaPdf, False)
                            End Using
                        End Using
                        n += 1
                    Loop

                End Using
            End Using
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox("No se ha podido guardar el PDF:" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Guardar borrador en PDF")
            Exit Sub
        End Try
        Cursor.Current = Cursors.Default

        '   se abre con el programa predeterminado
        Try
            ' Opens the file with the program associated with PDF. If that fails, the saved path
            ' is shown instead.
            Process.Start(New ProcessStartInfo(rutaPdf) With {.UseShellExecute = True})
        Catch
            MsgBox("Borrador guardado en:" & vbCrLf & rutaPdf, MsgBoxStyle.Information, "Guardar borrador en PDF")
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    '   PAGINACION DE LOS BLOQUES: EL MISMO CODIGO SIRVE A LA VISTA PREVIA, A LA
    '   IMPRESION Y AL PDF
    '-----------------------------------------------------------------------------------------------------------------------

    Private Sub Reiniciar(estado As EstadoImpresion)
        ' Pagina is cleared along with the block, row and slice counters, so page numbering
        ' restarts at 1 on every pass.
        estado.Indice = 0 : estado.FilaTabla = 0 : estado.CorteImagen = 0 : estado.Pagina = 0
    End Sub

    ''' <summary>
    ''' Draws blocks starting at estado.Indice until one does not fit. Titles and text are never
    ''' split. If one would overflow below the top of the page, the loop stops and that block opens
    ''' the next page. At the top of a page it is drawn anyway, so an oversize block cannot stall
    ''' pagination.
    ''' </summary>
    Private Sub ImprimirPagina(estado As EstadoImpresion, e As PrintPageEventArgs)

        Dim g As Graphics = e.Graphics
        Dim area As Rectangle = e.MarginBounds
        Dim y As Single = area.Top
        estado.Pagina += 1

        Using fuente As New Font("Segoe UI", 8.5F),
              negrita As New Font("Segoe UI", 8.5F, FontStyle.Bold),
              titulo As New Font("Segoe UI", 13, FontStyle.Bold),
              pie As New Font("Segoe UI", 7.5F)

            While estado.Indice < estado.Bloques.Count

                Dim b As Bloque = estado.Bloques(estado.Indice)
                Dim continuar As Boolean = True

                ' Select Case True runs the first case whose type test is true.
                Select Case True

                    Case TypeOf b Is BloqueTitulo
                        Dim t As BloqueTitulo = DirectCast(b, BloqueTitulo)
                        Dim alto As Single = g.MeasureString(t.Texto, titulo, area.Width).Height
                        If y + alto > area.Bottom AndAlso y > area.Top Then Exit While
                        g.DrawString(t.Texto, titulo, Brushes.Black, New RectangleF(area.Left, y, area.Width, alto))
                        y += alto + 4

                    Case TypeOf b Is BloqueTexto
                        Dim t As BloqueTexto = DirectCast(b, BloqueTexto)
                        Dim f As Font = If(t.Negrita, negrita, fuente)
                        Dim alto As Single = g.MeasureString(t.Texto, f, area.Width).Height
                        If y + alto > area.Bottom AndAlso y > area.Top Then Exit While
                        g.DrawString(t.Texto, f, Brushes.Black, New RectangleF(area.Left, y, area.Width, alto))
                        y += alto + 3

                    Case TypeOf b Is BloqueImagen
                        ' Images and tables can finish only partly and return False. Indice then
                        ' stays on them, while CorteImagen or FilaTabla records how far they got.
                        continuar = DibujarImagen(g, DirectCast(b, BloqueImagen), estado, area, y)

                    Case TypeOf b Is BloqueTabla
                        continuar = DibujarTabla(g, DirectCast(b, BloqueTabla), estado, area, y, fuente, negrita)

                End Select

                If Not continuar Then Exit While
                ' Moving to the next block clears the row and slice counters that belonged to the
                ' finished one.
                estado.Indice += 1 : estado.FilaTabla = 0 : estado.CorteImagen = 0
                y += 6

            End While

            ' Footer and watermark are drawn on every page, including one that stopped early
            ' because a block did not fit.
            g.DrawString(estado.Titulo & " - BORRADOR - Página " & estado.Pagina, pie, Brushes.Gray, area.Left, area.Bottom + 15)
            MarcaDeAgua(g, e.PageBounds)
        End Using

        ' More pages are requested exactly while unprinted blocks remain.
        e.HasMorePages = (estado.Indice < estado.Bloques.Count)

    End Sub

    '   IMAGENES QUE SE CORTAN DE PAGINA EN PAGINA SI NO CABEN

    Private Function DibujarImagen(g As Graphics, b As BloqueImagen, estado As EstadoImpresion, area As Rectangle, ByRef y As Single) As Boolean

        ' Images are only ever reduced, never enlarged. For example, a 1500-pixel capture in a
        ' 747-unit area gets a scale of about 0.498.
        Dim escala As Single = Math.Min(1, CSng(area.Width) / b.Imagen.Width)
        Dim restantes As Integer = b.Imagen.Height - estado.CorteImagen
        Dim disponible As Single = area.Bottom - y

        ' With less than 120 units left below y, and y not at the top, the image starts on the
        ' next page rather than leaving a thin slice here.
        If disponible < 120 AndAlso y > area.Top Then Return False

        ' Source rows that fit are the available space divided by the scale, capped by the rows
        ' still undrawn. For example, 400 units at scale 0.5 allows 800 rows.
        Dim altura As Integer = CInt(Math.Min(restantes, Math.Floor(disponible / escala)))
        If altura <= 0 Then Return False

        Dim destino As New RectangleF(area.Left, y, b.Imagen.Width * escala, altura * escala)
        g.InterpolationMode = InterpolationMode.HighQualityBicubic
        g.DrawImage(b.Imagen, destino, New RectangleF(0, estado.CorteImagen, b.Imagen.Width, altura), GraphicsUnit.Pixel)
        g.DrawRectangle(Pens.Silver, destino.X, destino.Y, destino.Width, destino.Height)

        y += destino.Height : estado.CorteImagen += altura
        ' True once the last slice has been drawn. Otherwise CorteImagen tells the next page where
        ' to resume.
        Return (estado.CorteImagen >= b.Imagen.Height)

    End Function

    '   TABLAS: REPARTIDAS ENTRE VARIAS PAGINAS CON SUS CABECERAS REPETIDAS

    Private Function DibujarTabla(g As Graphics, t As BloqueTabla, estado As EstadoImpresion, area As Rectangle, ByRef y As Single, fuente As Font, negrita As Font) As Boolean

        ' Each weight becomes its share of the printable width, so the columns always fill the
        ' area exactly.
        Dim anchoTotal As Single = t.Anchos.Sum
        Dim anchos As Single() = t.Anchos.Select(Function(a) a / anchoTotal * area.Width).ToArray
        ' Row height is the font's line height plus 5 units of padding.
        Dim alto As Single = fuente.GetHeight(g) + 5

        '   cabecera de la tabla
        If y + alto * 2 > area.Bottom AndAlso y > area.Top Then Return False
        Dim norma As New StringFormat() With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap, .LineAlignment = StringAlignment.Center}
        Dim alineadoDer As New StringFormat(norma) With {.Alignment = StringAlignment.Far}
        Using fondoCabecera As New SolidBrush(Color.FromArgb(45, 85, 140))
            g.FillRectangle(fondoCabecera, area.Left, y, CSng(area.Width), alto)
            Dim x As Single = area.Left
            ' Cabeceras, anchos and Derecha come from the same column list, so their lengths
            ' match.
            For i As Integer = 0 To t.Cabeceras.Length - 1
                ' Three units of padding on each side keep the text off the column edges. Text
                ' that is too long is cut with an ellipsis rather than wrapped.
                g.DrawString(t.Cabeceras(i), negrita, Brushes.White, New RectangleF(x + 3, y, anchos(i) - 6, alto), If(t.Derecha(i), alineadoDer, norma))
                x += anchos(i)
            Next
        End Using
        y += alto

        '   filas
        Using fondoApartado As New SolidBrush(Color.FromArgb(225, 233, 245)),
              fondoDestacado As New SolidBrush(Color.FromArgb(242, 242, 242)),
              separador As New Pen(Color.FromArgb(220, 220, 220))

            While estado.FilaTabla < t.Filas.Count

                ' Returning False leaves FilaTabla at this row, and the next page redraws the
                ' header before it.
                If y + alto > area.Bottom Then Return False '   seguira en la proxima pagina

                Dim fila As FilaTabla = t.Filas(estado.FilaTabla)

                If fila.Apartado Then
                    g.FillRectangle(fondoApartado, area.Left, y, CSng(area.Width), alto)
                    ' Section rows span the full width, showing only their first cell on a tinted
                    ' band.
                    g.DrawString(fila.Celdas(0), negrita, Brushes.Black, New RectangleF(area.Left + 3, y, area.Width - 6, alto), norma)
                Else
                    If fila.Destacada Then g.FillRectangle(fondoDestacado, area.Left, y, CSng(area.Width), alto)
                    Dim x As Single = area.Left
                    ' A row with fewer cells than columns prints only the cells it has.
                    For i As Integer = 0 To Math.Min(fila.Celdas.Length, anchos.Length) - 1
                        g.DrawString(fila.Celdas(i), If(fila.Destacada, negrita, fuente), Brushes.Black, New RectangleF(x + 3, y, anchos(i) - 6, alto), If(t.Derecha(i), alineadoDer, norma))
                        x += anchos(i)
                    Next
                End If

                g.DrawLine(separador, area.Left, y + alto, area.Right, y + alto)
                y += alto : estado.FilaTabla += 1

            End While

        End Using

        Return True

    End Function

    '-----------------------------------------------------------------------------------------------------------------------
    '   MARCA DE AGUA
    '-----------------------------------------------------------------------------------------------------------------------

    Private Sub MarcaDeAgua(g As Graphics, pagina As Rectangle)

        ' Saving and restoring the graphics state keeps the translation and rotation from
        ' affecting anything drawn afterwards.
        Dim estado = g.Save()
        ' Alpha 40 out of 255 leaves the red mark faint enough for the content to show through.
        Using fuente As New Font("Segoe UI", 90, FontStyle.Bold), pincel As New SolidBrush(Color.FromArgb(40, 200, 0, 0))
            ' Moves the origin to the page centre and rotates. The text is then offset by half its
            ' measured size, so it is centred on that point.
            g.TranslateTransform(pagina.Width / 2.0F, pagina.Height / 2.0F)
            g.RotateTransform(-40)
            Dim tamaño = g.MeasureString("BORRADOR", fuente)
            g.DrawString("BORRADOR", fuente, pincel, -tamaño.Width / 2.0F, -tamaño.Height / 2.0F)
        End Using

        g.Restore(estado)

    End Sub

    '-----------------------------------------------------------------------------------------------------------------------
    '   CONTENIDO DEL BORRADOR: UNA SECUENCIA DE BLOQUES QUE LA VISTA PREVIA, LA
    '   IMPRESION Y EL PDF PRESENTAN DE LA MISMA MANERA
    '-----------------------------------------------------------------------------------------------------------------------

    Private MustInherit Class Bloque
    End Class

    ''' <summary>
    ''' Drawn in the 13-point bold font and never split across pages.
    ''' </summary>
    Private Class BloqueTitulo
        Inherits Bloque
        Public Texto As String
    End Class

    Private Class BloqueTexto
        Inherits Bloque
        ''' <summary>
        ''' Text and its optional bold flag, measured to the area width, so long lines wrap.
        ''' </summary>
        Public Texto As String
        Public Negrita As Boolean
    End Class

    Private Class BloqueImagen
        Inherits Bloque
        ''' <summary>
        ''' Owned by the block list. It is disposed after the preview closes or the PDF is written,
        ''' and sliced vertically across pages.
        ''' </summary>
        Public Imagen As Bitmap
    End Class

    Private Class FilaTabla
        ''' <summary>
        ''' A section row prints only Celdas(0), across the full width. A Destacada row is shaded
        ''' and set in bold.
        ''' </summary>
        Public Celdas As String()
        Public Apartado As Boolean
        Public Destacada As Boolean
    End Class

    Private Class BloqueTabla
        Inherits Bloque
        ''' <summary>
        ''' Cabeceras, Anchos and Derecha are parallel, with one entry per column. Anchos are
        ''' relative weights that DibujarTabla scales to the page width.
        ''' </summary>
        Public Cabeceras As String()
        Public Anchos As Single()
        Public Derecha As Boolean()
        Public Filas As New List(Of FilaTabla)
    End Class

    '   ESTADO DE PAGINACION DEL IMPRESOR

    Private Class EstadoImpresion
        ''' <summary>
        ''' The block list being paginated, shared with the caller, which disposes its images
        ''' afterwards.
        ''' </summary>
        Public Bloques As List(Of Bloque)
        ''' <summary>
        ''' Index of the block currently being printed. It advances only once a block has fully
        ''' fitted.
        ''' </summary>
        Public Indice As Integer
        ''' <summary>
        ''' Next row of the current table to draw. It is cleared whenever Indice advances.
        ''' </summary>
        Public FilaTabla As Integer
        ''' <summary>
        ''' Number of source pixel rows of the current image already drawn. It is cleared with
        ''' FilaTabla.
        ''' </summary>
        Public CorteImagen As Integer
        ''' <summary>
        ''' Page counter for the footer, incremented at the start of each ImprimirPagina call.
        ''' </summary>
        Public Pagina As Integer
        Public Titulo As String
    End Class

End Module
