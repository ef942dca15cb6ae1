' Shared helpers for the desktop client. The module keeps the active company id and a control row
' (RWCONTROL) that most members read for the server name, the storage folder, the web service base
' and the server credentials, so both must be loaded before these helpers are called. The
' PERMISO_CONEXION_LOCAL and PERMISO_CONEXION_REMOTA flags choose between reading files from a
' disk or share path and fetching them over HTTP. For OCR, pdf_imagen renders a cached PDF page to
' a bitmap, then interpretarFragmento maps a selection panel onto that image, crops it with
' recortarImagen and reads the text through ocr. Other members print or export reports, spell
' amounts in Spanish words and call web service endpoints for push notifications and electronic
' certificates.
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text.RegularExpressions
Imports Spire.Pdf
Imports Spire.Pdf.Graphics
Imports Tesseract
Imports Word = Microsoft.Office.Interop.Word

Module modComunes
    ''' <summary>
    ''' Id of the active company, used in SQL filters and in the "emp_&lt;id&gt;" folder segment of
    ''' every file path and URL built here; obtenerLogo treats 0 as no active company.
    ''' </summary>
    Public IDEMPRESAACTIVA As Integer
    Public RWEMPRESA As DataRow
    Public CERTIFICADOELECTRONICOEMPRESA As Boolean = False
    ''' <summary>
    ''' Control row that supplies servidor, almacenamiento_archivos, webservice, usuarioservidor and
    ''' contrasenaservidor; members index it directly, so calling them before it is loaded raises a
    ''' NullReferenceException.
    ''' </summary>
    Public RWCONTROL As DataRow

    Public versionAplicacion As String

    ''' <summary>
    ''' Created once when the module loads, so PrinterName holds the system default printer at that
    ''' moment; later changes to the default printer are not picked up by the print routines here.
    ''' </summary>
    Private impresorapredeterminada As New System.Drawing.Printing.PrinterSettings 'IMPRESORA PRINCIPAL PARA AGILIZAR LAS IMPRESIONES

    ' ── Caché de PDF: evita releer y redetectar en cada operación OCR ──
    Private _cachedPdf As Spire.Pdf.PdfDocument = Nothing
    ''' <summary>
    ''' Cache key of the loaded PDF: "local::" or "remote::" followed by the full path or URL, so
    ''' the same file name reached in the two modes gives two different keys.
    ''' </summary>
    Private _cachedKey As String = Nothing
    ''' <summary>
    ''' Type label ("Nativo", "Escaneado" or "Indeterminado") of the cached document, computed only
    ''' when a new document is loaded.
    ''' </summary>
    Private _cachedTipo As String = Nothing

    ''' <summary>
    ''' Binds the table to a new listing report and prints one uncollated copy; start and end page 0
    ''' make the report engine print every page.
    ''' </summary>
    Public Sub listadoDatos(tabla As DataTable, titulo As String)
        Dim archivo As New rptListadoDatos
        archivo.SetDataSource(tabla)
        archivo.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        archivo.PrintToPrinter(1, False, 0, 0)
    End Sub
    ''' <summary>
    ''' Same listing report as listadoDatos, exported to a PDF file at ruta instead of being
    ''' printed.
    ''' </summary>
    Friend Sub listadoDatosPdf(tabla As DataTable, ruta As String)


        Dim descontrol As New InformesCrystal.DiskFileDestinationOptions
        Dim pdfOption As New InformesCrystal.PdfRtfWordFormatOptions()

        Dim archivo As New rptListadoDatos
        archivo.SetDataSource(tabla)
        ' The file name goes into the disk destination options, and those options are attached to
        ' ExportOptions before Export runs.
        descontrol.DiskFileName = ruta
        With archivo.ExportOptions
            .DestinationOptions = descontrol
            .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
        End With
        archivo.Export()
        ' Closing releases the report object once the file has been written.
        archivo.Close()
    End Sub
    ''' <summary>
    ''' Returns the full path of the logo file for the active company and activity, or "" when it
    ''' cannot be found. Select Case True takes the first flag that is true, so local mode wins if
    ''' both are set, and the result is "" if neither is.
    ''' </summary>
    Friend Function obtenerLogo(idActividad As Integer) As String
        Dim ruta As String = ""
        Select Case True
            Case PERMISO_CONEXION_LOCAL
                ' An Integer compared with Nothing is compared with 0, so company id 0 skips the
                ' lookup and the result stays "".
                If Not IDEMPRESAACTIVA = Nothing Then
                    ' Rows(0) throws when the company row does not exist, and the exception
                    ' propagates to the caller.
                    Dim res As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA.ToString & "", bdComunServer).Rows(0)

                    Dim servidor As String = RWCONTROL("servidor")
                    ' For example, servidor "SRV" and rutaLocal "\datos" give "\\SRV\datos"; the
                    ' share path is only a fallback for the configured storage folder below.
                    Dim carpetaEmpresas As String = "\\" & servidor & res("rutaLocal")
                    ' A non-empty almacenamiento_archivos replaces the share path completely.
                    If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos") <> "" Then
                        carpetaEmpresas = RWCONTROL("almacenamiento_archivos")
                    End If

                    ' With folder "D:\almacen", company 7 and activity 2 this gives
                    ' "D:\almacen\archivo\emp_7\logo_atv2", a name without extension.
                    Dim logo As String = carpetaEmpresas & "\archivo\emp_" & IDEMPRESAACTIVA & "\logo_atv" & idActividad

                    If My.Computer.FileSystem.FileExists(logo) Then
                        ruta = logo
                    Else
                        ruta = ""
                    End If
                End If
            Case PERMISO_CONEXION_REMOTA
                Dim webservice As String = ""
                If Not IsDBNull(RWCONTROL("webservice")) Then webservice = RWCONTROL("webservice")
                If webservice <> "" Then
                    ' The download goes into the user's temp folder under the same name for every
                    ' company, and each call overwrites the file for that activity.
                    Dim rutalogo As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\logo_atv" & idActividad
                    Dim client As New WebClient()
                    Dim url As String = webservice & "/archivo/emp_" & IDEMPRESAACTIVA & "/logo_atv" & idActividad
                    Try
                        ' Download errors are swallowed; the outcome is decided by the File.Exists
                        ' check that follows.
                        client.DownloadFile(url, rutalogo)
                    Catch ex As Exception
                        ruta = ""
                    End Try
                    client.Dispose()
                    If File.Exists(rutalogo) Then
                        ruta = rutalogo
                    Else
                        ruta = ""
                    End If
                Else
                    ruta = ""
                End If
        End Select
        Return ruta
    End Function
    ''' <summary>
    ''' A zero id inserts a new account for the company shown in the main form's lbId label and
    ''' takes the highest id in the table as the new row's id; any other id updates that row's
    ''' account number. Doubling single quotes keeps the account text inside its SQL literal. The
    ''' Integer result is converted implicitly to the declared String return.
    ''' </summary>
    Friend Function guardarIban(id As Integer, cuenta As String) As String
        Dim ide As Integer = id
        If id = Nothing Then
            ' New accounts start with an empty sufijo and pordefecto 0.
            execSql("INSERT INTO cuentasbancarias (idempresa, cuentabanco, sufijo, pordefecto) VALUES (" & frmPrincipal.lbId.Text & ", '" & cuenta.Replace("'", "''") & "', '', 0)", bdComunServer)
            ide = CInt(consultar("SELECT Max(id) AS MaxDeid FROM cuentasbancarias", bdComunServer).Rows(0).Item(0))
        Else
            execSql("UPDATE cuentasbancarias SET cuentabanco='" & cuenta.Replace("'", "''") & "' WHERE  id=" & id.ToString & "", bdComunServer)
        End If
        Return ide
    End Function

    ''' <summary>
    ''' Transforma un archivo de Word en un archivo PDF
    ''' </summary>
    ''' <param name="ruta">Ruta del archivo de Word</param>
    ''' <returns>Ruta del archivo PDF generado</returns>
    Friend Function convertirWordPdf(ruta As String) As String
        ' Starts a Word automation instance, opens the document, saves it as PDF beside the source
        ' and quits Word in Finally, so Word is closed even when opening or saving fails. For
        ' example, "C:\x\carta.docx" gives "C:\x\carta.pdf".
        Dim app As Word.Application = New Word.Application()
        Dim pathDocFile As String = ruta
        ' The extension text is replaced wherever it occurs in the path; a path with no extension
        ' gives an empty search string, and String.Replace throws on that before Word is used.
        Dim pathPdfFile As String = ruta.Replace(IO.Path.GetExtension(ruta), ".pdf")
        ' Bracketed identifier holding Missing.Value, passed for every optional COM argument so
        ' Word keeps its defaults.
        Dim [Nothing] As Object = System.Reflection.Missing.Value

        Try
        Dim pathObj As Object = CObj(pathDocFile)
        Dim pathObj2 As Object = System.Reflection.Missing.Value
        app.Documents.Open(pathObj, [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], pathObj2)

        pathDocFile = pathObj
        Dim filePdfObj As Object = Word.WdSaveFormat.wdFormatPDF
        ' ActiveDocument is the document opened just above, saved in Word's PDF format to
        ' pathPdfFile.
        app.ActiveDocument.SaveAs(pathPdfFile, filePdfObj, [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing], [Nothing])
        Finally
            ' Quitting Word also closes the open document, so no Word process is left running
            ' after the conversion.
            app.Quit([Nothing], [Nothing], [Nothing])
        End Try

        Return pathPdfFile
    End Function

    ''' <summary>
    ''' Devuelve un boolean que indica si existe o no el archivo que se le pasa en la ruta indicada
    ''' </summary>
    ''' <param name="directorio">Nombre del archivo</param>
    ''' <param name="ruta">Carpeta donde se encuentra el archivo</param>
    ''' <returns>Boolean</returns>
    Friend Function archivoServer_existe(directorio As String, ruta As String) As Boolean
        Dim resultado As Boolean = False

        Dim consulta As Net.HttpWebRequest
        Dim respuesta As Net.HttpWebResponse

        consulta = Net.WebRequest.Create(RWCONTROL("webservice") & "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ruta & "/" & directorio)
        consulta.Method = Net.WebRequestMethods.Http.Head

        Try
            respuesta = consulta.GetResponse()
            ' GetResponse throws WebException for 4xx and 5xx statuses, so a missing file ends in
            ' the Catch; this branch only sorts the success codes, and anything other than 200
            ' counts as not found.
            If respuesta.StatusCode = HttpStatusCode.OK Then
                resultado = True
            Else
                resultado = False
            End If
            respuesta.Dispose()
        Catch ex As Net.WebException
            resultado = False
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' Classifies a PDF by its first page. The page is "Nativo" when it yields more than 10
    ''' characters of text after trimming. Otherwise it is "Escaneado" when the metadata mentions
    ''' scanning software or the page holds any image, and "Indeterminado" in every other case,
    ''' including any exception.
    ''' </summary>
    Private Function DetectarTipoPdfRapido(doc As Spire.Pdf.PdfDocument) As String
        Try
            If doc Is Nothing OrElse doc.Pages.Count = 0 Then Return "Indeterminado"

            ' Los metadatos de productor y creador delatan a menudo un escáner
            Dim metadatos As String = (doc.DocumentInformation.Producer & " " & doc.DocumentInformation.Creator).ToLowerInvariant()
            ' Substring tests on the lower-cased producer and creator text, so short tokens such
            ' as "hp" or "wia" also match when they appear inside longer words.
            Dim pareceEscaneado As Boolean = metadatos.Contains("scan") OrElse metadatos.Contains("twain") OrElse metadatos.Contains("wia") OrElse metadatos.Contains("scanner") OrElse metadatos.Contains("camscanner") OrElse metadatos.Contains("iris") OrElse metadatos.Contains("adobe scan") OrElse metadatos.Contains("hp") OrElse metadatos.Contains("epson") OrElse metadatos.Contains("brother")

            Dim primeraPagina As PdfPageBase = doc.Pages(0)
            Dim texto As String = ""
            Try
                texto = primeraPagina.ExtractText()
            Catch ex As Exception
                texto = ""
            End Try

            ' Text is tested before the metadata, so a scanned file carrying an OCR text layer is
            ' reported as "Nativo". For example, a first page yielding " Factura 1 " has 9
            ' characters after trimming and falls through to the next checks.
            If Not String.IsNullOrWhiteSpace(texto) AndAlso texto.Trim().Length > 10 Then Return "Nativo"

            If pareceEscaneado Then Return "Escaneado"

            Try
                ' Any embedded image on the first page is enough to report "Escaneado".
                Dim imagenes() As Image = primeraPagina.ExtractImages()
                If imagenes IsNot Nothing AndAlso imagenes.Length > 0 Then Return "Escaneado"
            Catch ex As Exception
            End Try

            Return "Indeterminado"
        Catch ex As Exception
            Return "Indeterminado"
        End Try
    End Function

    ''' <summary>
    ''' Renders page pagina of the company file ruta\fichero (or its web service URL in remote mode)
    ''' to a bitmap at 350 dpi, optionally in greyscale. It updates the page-count and type labels
    ''' of the form named by frm, and for the asiento form starts background OCR. Any failure
    ''' returns Nothing. The loaded document is kept in the module cache, so repeated calls for
    ''' other pages of the same file skip loading and type detection.
    ''' </summary>
    Friend Function pdf_imagen(ruta As String, fichero As String, blancoyNegro As Boolean, pagina As Integer, frm As String) As Image
        ' Used as both the horizontal and vertical dpi passed to SaveAsImage.
        Dim proporciones As Integer = 350

        ' Fresh document that becomes the cached one when a load is needed. The Finally block
        ' closes this variable only when it is not the cached document, so a cached PDF stays open
        ' across calls, while one whose load threw before caching is closed.
        Dim pdf As New Spire.Pdf.PdfDocument()
        Dim img As Image = Nothing

        Try
            ' Calcular clave de caché
            Dim strRuta As String
            Dim cacheKey As String
            ' Local mode falls back to the application folder when almacenamiento_archivos is
            ' empty, unlike obtenerLogo, which uses the server share.
            If PERMISO_CONEXION_REMOTA Then
                strRuta = RWCONTROL("webservice") & "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ruta & "/" & fichero
                cacheKey = "remote::" & strRuta
            Else
                Dim carpetaEmpresas As String = If(Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos") <> "", RWCONTROL("almacenamiento_archivos"), My.Application.Info.DirectoryPath)
                strRuta = carpetaEmpresas & "\archivo\emp_" & CStr(IDEMPRESAACTIVA) & "\" & ruta & "\" & fichero
                cacheKey = "local::" & strRuta
            End If

            ' Si el PDF no está en caché o ha cambiado, recargar y detectar tipo
            If _cachedPdf Is Nothing OrElse _cachedKey <> cacheKey Then
                ' Reached on a cache miss, when nothing is cached or the key differs. Only the key
                ' is compared, so a file rewritten under the same path keeps serving the document
                ' already in memory.
                If PERMISO_CONEXION_REMOTA Then
                    Dim strStreamPdf As Stream
                    Dim byteStreamPdf() As Byte
                    Dim cwControl As New WebClient()
                    ' The whole PDF is downloaded into memory before loading.
                    byteStreamPdf = cwControl.DownloadData(strRuta)
                    Dim mstream As New IO.MemoryStream(byteStreamPdf)
                    pdf.LoadFromStream(mstream)
                    mstream.Dispose()
                    cwControl.Dispose()
                Else
                    pdf.LoadFromFile(strRuta)
                End If

                ' Cerrar caché anterior y guardar nuevo
                If _cachedPdf IsNot Nothing Then _cachedPdf.Close()
                ' The previous cached document has just been closed, so any other reference to it
                ' must not be used after this point.
                _cachedPdf = pdf
                _cachedKey = cacheKey
                ' Type detection runs once per load; later cache hits reuse this stored label.
                _cachedTipo = DetectarTipoPdfRapido(_cachedPdf)
            Else
                pdf = _cachedPdf
            End If

            ' The form name as a string chooses which form's labels are updated through its
            ' default instance; any other value updates no labels.
            Select Case frm
                Case "frmEditarNominaInterprete"
                    Dim totalPaginas As Integer = pdf.Pages.Count
                    ' Shows the total as "/N", for example "/3" for a three-page document, next to
                    ' the current page shown elsewhere on the form.
                    frmEditarNominaInterprete.lbTotalPaginas.Text = "/" & totalPaginas
                    If Not String.IsNullOrEmpty(_cachedTipo) Then
                        frmEditarNominaInterprete.lbTipoPdf.Text = _cachedTipo
                    End If
                Case "frmEditarAsientoInterprete"
                    Dim totalPaginas As Integer = pdf.Pages.Count
                    frmEditarAsientoInterprete.lbTotalPaginas.Text = "/" & totalPaginas
                    If Not String.IsNullOrEmpty(_cachedTipo) Then
                        frmEditarAsientoInterprete.lbTipoPdf.Text = _cachedTipo
                    End If
            End Select

            ' pagina is passed straight through as the page index; an out-of-range value throws
            ' and ends in the Catch, so the result is Nothing.
            img = pdf.SaveAsImage(pagina, PdfImageType.Bitmap, proporciones, proporciones)

            ' Convertir a blanco y negro si es necesario
            If blancoyNegro AndAlso img IsNot Nothing Then
                ' Each output R, G and B equals 0.3R + 0.59G + 0.11B of the source, and alpha is
                ' kept. A pixel (200,100,50) becomes about 124.5 on all three channels: grey
                ' rather than pure black or white.
                Dim matriz As New System.Drawing.Imaging.ColorMatrix(New Single()() _
                {New Single() {0.3F, 0.3F, 0.3F, 0, 0},
             New Single() {0.59F, 0.59F, 0.59F, 0, 0},
             New Single() {0.11F, 0.11F, 0.11F, 0, 0},
             New Single() {0, 0, 0, 1, 0},
             New Single() {0, 0, 0, 0, 1}})
                Dim atributosImagen As New System.Drawing.Imaging.ImageAttributes()
                atributosImagen.SetColorMatrix(matriz)

                ' The greyscale copy replaces the rendered image, and the original is disposed so
                ' only one bitmap is returned.
                Dim bmp As New Bitmap(img.Width, img.Height)
                Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(bmp)
                    g.DrawImage(img, New Rectangle(0, 0, bmp.Width, bmp.Height), 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, atributosImagen)
                End Using
                img.Dispose()
                img = bmp
            End If
        Catch ex As Exception
            ' Download, load, render and greyscale errors all end here and return Nothing.
            img = Nothing
        Finally
            ' Cerrar el PDF solo si no es el que guarda la caché
            If pdf IsNot Nothing AndAlso pdf IsNot _cachedPdf Then pdf.Close()
        End Try

        ' Disparar análisis OCR en segundo plano
        If frm = "frmEditarAsientoInterprete" AndAlso img IsNot Nothing Then
            ' Runs after the Finally block and is given the final image, greyscale when requested,
            ' only for the asiento form and only when rendering succeeded.
            modMotorOcr.AnalizarEnSegundoPlano(img)
        End If

        Return img
    End Function

    ''' <summary>
    ''' Copies the fixed temp file god_ocr.pdf to destino; FileCopy throws when that temp file does
    ''' not exist.
    ''' </summary>
    Friend Sub descargarDocumentoInterprete(destino As String)
        FileCopy(My.Computer.FileSystem.SpecialDirectories.Temp & "\god_ocr.pdf", destino)
    End Sub


    ''' <summary>
    ''' Maps a selection drawn on a control of size wAdaptado×hAdaptado onto the image's pixels and
    ''' crops it. For an image 2480 px wide shown 620 px wide, proporcionX is 4, so x 100 and width
    ''' 50 become x 400 and width 200. Storing the scaled Double values in Integer parameters rounds
    ''' them.
    ''' </summary>
    Friend Function recortarImagen(imagen As Image, wAdaptado As Integer, hAdaptado As Integer, recorte_x As Integer, recorte_y As Integer, ancho As Integer, alto As Integer) As Bitmap
        Dim anchoOriginal As Integer = imagen.Width
        Dim altoOriginal As Integer = imagen.Height

        ' A zero control width or height gives an infinite ratio, and the Integer conversion below
        ' then throws before the Try is reached.
        Dim proporcionX As Double = CDbl(anchoOriginal) / CDbl(wAdaptado)
        Dim proporcionY As Double = CDbl(altoOriginal) / CDbl(hAdaptado)

        recorte_x = proporcionX * recorte_x
        recorte_y = proporcionY * recorte_y
        ancho = proporcionX * ancho
        alto = proporcionY * alto

        ' Clipping against the image bounds keeps only the part of the selection inside the image;
        ' a selection entirely outside gives an empty rectangle and the method returns Nothing.
        Dim areaRecorte As Rectangle = Rectangle.Intersect(New Rectangle(recorte_x, recorte_y, ancho, alto), New Rectangle(0, 0, anchoOriginal, altoOriginal))
        If areaRecorte.Width <= 0 OrElse areaRecorte.Height <= 0 Then Return Nothing

        Try
            Dim recortada As New Bitmap(areaRecorte.Width, areaRecorte.Height)
            ' Copies the source dpi so the OCR engine sees the same resolution as the full page.
            If imagen.HorizontalResolution > 0 Then recortada.SetResolution(imagen.HorizontalResolution, imagen.VerticalResolution)

            Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(recortada)
                ' The background is cleared to white first, so pixels left uncovered by a
                ' transparent source stay white.
                g.Clear(Color.White)
                g.DrawImage(imagen, New Rectangle(0, 0, areaRecorte.Width, areaRecorte.Height), areaRecorte, GraphicsUnit.Pixel)
            End Using

            Return recortada
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Optionally binarises the crop, then delegates to modMotorOcr.LeerTexto in single-block mode
    ''' with the reference word. Errors are traced and return "". eliminarRuidoImagen runs before
    ''' the Try and before the null check, so a Nothing image with eliminarRuido True throws.
    ''' </summary>
    Friend Function ocr(imagen As Bitmap, eliminarRuido As Boolean, puntoReferencia As String) As String
        If eliminarRuido Then imagen = eliminarRuidoImagen(imagen)
        Dim lectura As String = ""
        Try
            If imagen Is Nothing Then Return ""
            modMotorOcr.Traza("OCR recorte " & imagen.Width & "x" & imagen.Height)
            ' puntoReferencia is passed through unchanged for LeerTexto to use.
            Dim textoOCR = modMotorOcr.LeerTexto(imagen, PageSegMode.SingleBlock, puntoReferencia)
            Return textoOCR
        Catch ex As Exception
            modMotorOcr.Traza("OCR recorte: error " & ex.Message)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds a Tesseract engine on each call from the tessdata folder beside the executable, using
    ''' the English data, and disposes it at the end. The read text is trimmed and upper-cased; with
    ''' a reference word, the word's bounding box is appended by AgregarReferencia. Any error
    ''' returns "".
    ''' </summary>
    Friend Function ocrNeo(imagen As Bitmap, eliminarRuido As Boolean, puntoReferencia As String) As String
        Try
            Dim rutaTessData = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "tessdata")

            Using mOcrEngine As New TesseractEngine(rutaTessData, "eng", EngineMode.Default)
                mOcrEngine.DefaultPageSegMode = PageSegMode.SingleBlock

                ' The bitmap is converted with BitmapAPix before Tesseract processes it.
                Dim pixImage = BitmapAPix(imagen)
                Using pagina = mOcrEngine.Process(pixImage)
                    Dim lectura As String = pagina.GetText().Trim.ToUpper()

                    ' Buscar la posición del texto de referencia
                    If String.IsNullOrEmpty(puntoReferencia) Then Return lectura

                    ' The page object must still be open here because AgregarReferencia iterates
                    ' over its recognised words.
                    Return AgregarReferencia(lectura, pagina, puntoReferencia)
                End Using
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Walks the recognised words and returns lectura plus "#X1xY1xWidthxHeight#" for the first
    ''' word whose upper-cased text contains puntoReferencia and has a bounding box. For example,
    ''' "FACTURA 12" with the word boxed at (120,40), size 90×20, gives "FACTURA 12#120x40x90x20#".
    ''' Without a match lectura is returned unchanged.
    ''' </summary>
    Private Function AgregarReferencia(lectura As String, page As Page, puntoReferencia As String) As String
        Dim ri = page.GetIterator()

        While ri.Next(PageIteratorLevel.Word)
            Dim rectangulo As Tesseract.Rect 'marcamos la palabra que contenga la referencia a buscar
            ' Only the recognised word is upper-cased, so puntoReferencia must be given in upper
            ' case to match.
            If ri.GetText(PageIteratorLevel.Word).ToUpper().Contains(puntoReferencia) AndAlso ri.TryGetBoundingBox(PageIteratorLevel.Word, rectangulo) Then

                Return $"{lectura}#{rectangulo.X1}x{rectangulo.Y1}x{rectangulo.Width}x{rectangulo.Height}#"

            End If
        End While
        Return lectura
    End Function

    ''' <summary>
    ''' Runs OCR on the image and looks for a word equal to "Factura" ignoring case, writing its
    ''' top-left corner to the console. Binarisation happens before the Try, and engine errors
    ''' return "".
    ''' </summary>
    Friend Function posicionarDocumento(imagen As Bitmap, eliminarRuido As Boolean) As String
        If eliminarRuido Then imagen = eliminarRuidoImagen(imagen)
        Dim resultadoOcr As String = ""
        Try
            Dim rutaTessData = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "tessdata")
            Using mOcrEngine As New TesseractEngine(rutaTessData, "eng", EngineMode.Default)
                mOcrEngine.DefaultPageSegMode = PageSegMode.SingleBlock
                Dim MiImagen = BitmapAPix(imagen)
                Using MiPagina = mOcrEngine.Process(MiImagen)
                    Using mResultIterator As ResultIterator = MiPagina.GetIterator()

                        ' Me ubico en el inicio de la pagina
                        mResultIterator.Begin()

                        ' Begin moves to the first element, and Loop Until tests after the body,
                        ' so the first word is examined before Next advances.
                        Do
                            ' Obtengo la posicion del rectangulo donde se encuentra la palabra 'Factura'
                            Dim mBox As Tesseract.Rect

                            If mResultIterator.IsAtBeginningOf(PageIteratorLevel.Word) AndAlso mResultIterator.GetText(PageIteratorLevel.Word).Trim.Equals("Factura", StringComparison.OrdinalIgnoreCase) AndAlso mResultIterator.TryGetBoundingBox(PageIteratorLevel.Word, mBox) Then
                                ' The two coordinates are concatenated with no separator; X1 120
                                ' and Y1 40 print as "12040".
                                Console.WriteLine(mBox.X1 & mBox.Y1)
                            End If
                        Loop Until Not mResultIterator.Next(Tesseract.PageIteratorLevel.Word)
                    End Using
                End Using
            End Using
            Return resultadoOcr
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Thresholds the bitmap in place and returns the same instance, so the caller's image is
    ''' altered as well. Grey is 0.3R + 0.5G + 0.2B; values above 100 become white and the rest
    ''' black. For example, (120,90,60) gives 36+45+12 = 93, so black. GetPixel and SetPixel run
    ''' once per pixel, and SetPixel throws on indexed pixel formats.
    ''' </summary>
    Friend Function eliminarRuidoImagen(bmRecorteImg As Bitmap) As Bitmap
        Dim Y, x As Integer
        For Y = 0 To bmRecorteImg.Height - 1
            For x = 0 To bmRecorteImg.Width - 1
                Dim P As Color = bmRecorteImg.GetPixel(x, Y)
                ' The Double weighted sum is rounded when stored in the Integer.
                Dim Gray As Integer = (CInt(P.R) * 0.3 + CInt(P.G) * 0.5 + CInt(P.B) * 0.2)
                P = Nothing
                If (Gray > 100) Then
                    bmRecorteImg.SetPixel(x, Y, Color.White)
                Else
                    bmRecorteImg.SetPixel(x, Y, Color.Black)
                End If
            Next
        Next
        Return bmRecorteImg
    End Function

    ''' <summary>
    ''' Converts the bitmap to grey in place by averaging the three channels, and returns the same
    ''' instance.
    ''' </summary>
    Private Function imagenBlancoNegro(imagen As Bitmap) As Bitmap
        Dim x As Integer
        Dim y As Integer
        Dim ancho As Integer = imagen.Width - 1
        Dim alto As Integer = imagen.Height - 1

        For y = 0 To alto
            For x = 0 To ancho
                Dim pXy As Color = imagen.GetPixel(x, y)
                ' The / operator yields a Double that is rounded into the Integer; (200,100,50)
                ' gives 350/3 = 116.67, stored as 117.
                Dim promedio As Integer = (CInt(pXy.R) + CInt(pXy.G) + CInt(pXy.B)) / 3
                ' FromArgb with three values gives an opaque colour, so any transparency in the
                ' source is lost.
                Dim nuevoPixel As Color = Color.FromArgb(promedio, promedio, promedio)
                imagen.SetPixel(x, y, nuevoPixel)
            Next
        Next

        Return imagen
    End Function

    ''' <summary>
    ''' Spells the integer part of an amount in upper-case Spanish without accents, recursing on
    ''' ranges. Case clauses are checked in order, so each "Is &lt;" range is reached only after the
    ''' exact values above it. For example, 1999 goes to "MIL " + Num2Text(999), then Num2Text(900)
    ''' + " " + Num2Text(99), giving "MIL NOVECIENTOS NOVENTA Y NUEVE".
    ''' </summary>
    Public Function Num2Text(ByVal importe As Double) As String
        ' Negative amounts are spelled as their absolute value with a "MENOS " prefix, so the rest
        ' of the method only sees non-negative values.
        If importe < 0 Then Return "MENOS " + Num2Text(-importe)
        ' Int truncates here because the value is non-negative; 12.99 is spelled as 12, and
        ' decimals are never spelled.
        importe = Int(importe)
        Select Case importe
            Case 0
                Return "CERO"
            Case 1
                ' The short form "UN" is also what the compound branches append, so 21 gives
                ' "VEINTIUN" and 21000 gives "VEINTIUN MIL".
                Return "UN"
            Case 2
                Return "DOS"
            Case 3
                Return "TRES"
            Case 4
                Return "CUATRO"
            Case 5
                Return "CINCO"
            Case 6
                Return "SEIS"
            Case 7
                Return "SIETE"
            Case 8
                Return "OCHO"
            Case 9
                Return "NUEVE"
            Case 10
                Return "DIEZ"
            Case 11
                Return "ONCE"
            Case 12
                Return "DOCE"
            Case 13
                Return "TRECE"
            Case 14
                Return "CATORCE"
            Case 15
                Return "QUINCE"
            Case Is < 20
                ' Covers 16 to 19: 16 gives "DIECI" + "SEIS", that is "DIECISEIS".
                Return "DIECI" + Num2Text(importe - 10)
            Case 20
                Return "VEINTE"
            Case Is < 30
                ' Covers 21 to 29: 22 gives "VEINTIDOS".
                Return "VEINTI" + Num2Text(importe - 20)
            Case 30
                Return "TREINTA"
            Case 40
                Return "CUARENTA"
            Case 50
                Return "CINCUENTA"
            Case 60
                Return "SESENTA"
            Case 70
                Return "SETENTA"
            Case 80
                Return "OCHENTA"
            Case 90
                Return "NOVENTA"
            Case Is < 100
                ' Integer division splits tens and units: 47 gives Num2Text(40) + " Y " +
                ' Num2Text(7), that is "CUARENTA Y SIETE".
                Return Num2Text(Int(CLng(importe) \ 10) * 10) + " Y " + Num2Text(importe Mod 10)
            Case 100
                Return "CIEN"
            Case Is < 200
                ' 150 gives "CIENTO CINCUENTA"; exactly 100 was caught above as "CIEN".
                Return "CIENTO " + Num2Text(importe - 100)
            Case 200, 300, 400, 600, 800
                ' Regular hundreds join the digit word and "CIENTOS": 300 gives "TRESCIENTOS". The
                ' irregular 500, 700 and 900 have their own cases below.
                Return Num2Text(Int(CLng(importe) \ 100)) + "CIENTOS"
            Case 500
                Return "QUINIENTOS"
            Case 700
                Return "SETECIENTOS"
            Case 900
                Return "NOVECIENTOS"
            Case Is < 1000
                ' 347 gives Num2Text(300) + " " + Num2Text(47), that is "TRESCIENTOS CUARENTA Y
                ' SIETE".
                Return Num2Text(Int(CLng(importe) \ 100) * 100) + " " + Num2Text(importe Mod 100)
            Case 1000
                Return "MIL"
            Case Is < 2000
                ' 1001 to 1999 use "MIL" with no leading "UN": 1250 gives "MIL DOSCIENTOS
                ' CINCUENTA".
                Return "MIL " + Num2Text(importe Mod 1000)
            Case Is < 1000000
                ' Assigns the function's return variable instead of Return, so execution leaves
                ' the Select and returns that value; 2500 gives "DOS MIL" and then the remainder
                ' below.
                Num2Text = Num2Text(Int(CLng(importe) \ 1000)) + " MIL"
                ' The remainder is appended only when non-zero, so 3000 stays "TRES MIL".
                If importe Mod 1000 <> 0 Then Num2Text = Num2Text + " " + Num2Text(importe Mod 1000)
            Case 1000000
                Return "UN MILLON"
            Case Is < 2000000
                Return "UN MILLON " + Num2Text(importe Mod 1000000)
            Case Is < 1000000000000.0#
                ' Millions are split with floating division and Int. The suffix ends in a space
                ' and another space precedes the remainder, so 3000005 gives "TRES MILLONES
                ' CINCO" with two spaces, and 3000000 ends with a trailing space.
                Num2Text = Num2Text(Int(importe / 1000000)) + " MILLONES "
                If (importe - Int(importe / 1000000) * 1000000) <> 0 Then Num2Text = Num2Text + " " + Num2Text(importe - Int(importe / 1000000) * 1000000)
            ' One billion here is 10^12, the long-scale "billón".
            Case 1000000000000.0#
                Return "UN BILLON"
            Case Is < 2000000000000.0#
                Return "UN BILLON " + Num2Text(importe - Int(importe / 1000000000000.0#) * 1000000000000.0#)
            Case Else
                ' From 2×10^12 upward the count of billions is spelled recursively, followed by
                ' the remainder below 10^12 when it is non-zero.
                Num2Text = Num2Text(Int(importe / 1000000000000.0#)) + " BILLONES"
                If importe - Int(importe / 1000000000000.0#) * 1000000000000.0# <> 0 Then Num2Text = Num2Text + " " + Num2Text(importe - Int(importe / 1000000000000.0#) * 1000000000000.0#)
        End Select
    End Function

    ''' <summary>
    ''' Reads the text under the selection panel on the PDF picture box. The panel's Left and Top
    ''' are relative to its parent, and the picture box's Width and Height serve as the displayed
    ''' size, so the mapping holds for an image stretched over the whole control. The result,
    ''' declared without a type, is an Object holding a String.
    ''' </summary>
    Friend Function interpretarFragmento(pbPdf As PictureBox, selector As Panel)
        Dim lectura As String = ""
        If Not IsNothing(pbPdf.Image) Then
            Dim recorte_x As Integer = selector.Left
            Dim recorte_y As Integer = selector.Top
            Dim recorte_ancho As Integer = selector.Width
            Dim recorte_alto As Integer = selector.Height
            If recorte_alto > 0 And recorte_ancho > 0 Then
                ' "FACTURA" is the reference word passed down to the OCR call for this crop.
                lectura = ocr(recortarImagen(pbPdf.Image, pbPdf.Width, pbPdf.Height, recorte_x, recorte_y, recorte_ancho, recorte_alto), False, "FACTURA")
            End If
        End If
        ' Every character other than ASCII letters, digits and , . # @ / - becomes a space, so
        ' accented letters turn into spaces too; for example, "Nº: A-15/7" becomes "N   A-15/7".
        lectura = Regex.Replace(lectura, "[^0-9A-Za-z,.#@/-]", " ", RegexOptions.None)
        Return lectura
    End Function

    ''' <summary>
    ''' Scales a coordinate stored against an original size pbTamañoOrigen into the picture box's
    ''' current width ("x") or height ("y"); any other polo returns the value unchanged. For
    ''' example, 400 against an original 2480 in a 620-px-wide box gives 100. The Double result is
    ''' rounded into the Integer return.
    ''' </summary>
    Friend Function calcularProporcionesInterpretar(pbInterprete As PictureBox, pbTamañoOrigen As Double, coordenada As Double, polo As String) As Integer
        Select Case polo
            Case "x"
                Dim anchoPb As Double = pbInterprete.Width
                coordenada = ((coordenada / pbTamañoOrigen) * anchoPb)
            Case "y"
                Dim altoPb As Double = pbInterprete.Height
                coordenada = ((coordenada / pbTamañoOrigen) * altoPb)
        End Select
        Return coordenada
    End Function

    ''' <summary>
    ''' Inverse of calcularProporcionesInterpretar: 100 in a 620-px-wide box with original width
    ''' 2480 gives 400. Rounding at each step can shift a stored value slightly across round trips.
    ''' </summary>
    Friend Function calcularProporcionesGuardar(pbInterprete As PictureBox, pbTamañoOrigen As Double, coordenada As Double, polo As String) As Integer
        Select Case polo
            Case "x"
                coordenada = (pbTamañoOrigen / pbInterprete.Width * coordenada)
            Case "y"
                coordenada = (pbTamañoOrigen / pbInterprete.Height * coordenada)
        End Select
        Return coordenada
    End Function

    Public Function Base64ToImage(ByVal base64string As String) As Image
        Dim ms As New IO.MemoryStream
        ' Spaces are turned back into '+', since a Base64 string that passes through form or URL
        ' decoding can arrive with '+' replaced by a space.
        Dim bytes() As Byte = Convert.FromBase64String(base64string.Replace(" ", "+"))
        ' The memory stream is not closed because GDI+ needs the source stream open for as long as
        ' the returned image is used.
        Return Drawing.Image.FromStream(New IO.MemoryStream(bytes))
    End Function

    ''' <summary>
    ''' Adds a notification text for the active company only when the identical text is not already
    ''' stored, so repeated calls leave a single row.
    ''' </summary>
    Friend Sub notificarDespacho(notificacion As String)
        Dim count As DataTable = consultar("SELECT * FROM notificacionesDespacho WHERE idempresa=" & IDEMPRESAACTIVA & " AND notificacion='" & notificacion.Replace("'", "''") & "' ", bdComunServer)
        If count.Rows.Count = 0 Then
            execSql("INSERT INTO notificacionesDespacho (idempresa, notificacion) VALUES (" & IDEMPRESAACTIVA & ", '" & notificacion.Replace("'", "''") & "')", bdComunServer)
        End If
    End Sub
    '    ELIMINAR NOTIFICACION
    '*************************

    Friend Sub eliminarNotificacionDespacho(notificacion As String)
        ' Deletes every row with exactly this text for the active company; quotes are doubled as
        ' in the insert.
        execSql("DELETE FROM notificacionesDespacho WHERE idempresa=" & IDEMPRESAACTIVA & " AND notificacion='" & notificacion.Replace("'", "''") & "'", bdComunServer)
    End Sub

    'DEVUELVE EL NUMERO DE MES ASIGNADO
    '***********************************
    Public Function getPeriodo(periodo As String) As String
        ' Matching ignores case through ToLower, but the "º" in the quarter names must match
        ' exactly. Quarters map to "1T" to "4T", and unknown text returns the string "Mes no
        ' válido" instead of throwing, so callers must check for that value.
        Dim numMes As String
        Select Case periodo.ToLower
            Case "enero" : numMes = "01"
            Case "febrero" : numMes = "02"
            Case "marzo" : numMes = "03"
            Case "1º trimestre" : numMes = "1T"
            Case "abril" : numMes = "04"
            Case "mayo" : numMes = "05"
            Case "junio" : numMes = "06"
            Case "2º trimestre" : numMes = "2T"
            Case "julio" : numMes = "07"
            Case "agosto" : numMes = "08"
            Case "septiembre" : numMes = "09"
            Case "3º trimestre" : numMes = "3T"
            Case "octubre" : numMes = "10"
            Case "noviembre" : numMes = "11"
            Case "diciembre" : numMes = "12"
            Case "4º trimestre" : numMes = "4T"
            Case Else
                numMes = "Mes no válido"
        End Select
        Return numMes
    End Function

    ''' <summary>
    ''' Encrypts UTF-8 text with AES and returns Base64. Decryption must derive the key and IV from
    ''' the same string in the same way.
    ''' </summary>
    Public Function EncryptString(input As String, key As String) As String
        Dim aes As New AesManaged()
        ' The key string is padded with spaces or cut to 32 characters; a 5-character key becomes
        ' those 5 characters plus 27 spaces. Non-ASCII characters take more than one UTF-8 byte,
        ' which gives a key length AES rejects.
        aes.Key = System.Text.Encoding.UTF8.GetBytes(key.PadRight(32).Substring(0, 32))
        ' The IV comes from the first 16 characters of the same string, so it is identical for
        ' every call that uses the same key.
        aes.IV = System.Text.Encoding.UTF8.GetBytes(key.PadRight(16).Substring(0, 16))

        Using encryptor As ICryptoTransform = aes.CreateEncryptor(aes.Key, aes.IV)
            Dim data() As Byte = System.Text.Encoding.UTF8.GetBytes(input)
            ' TransformFinalBlock pads and encrypts the whole input in a single call.
            Return Convert.ToBase64String(encryptor.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function
    ''' <summary>
    ''' Prints one uncollated copy of the notifications report on the module's default printer.
    ''' </summary>
    Friend Sub imprimirNotificaciones(tabla As DataTable, fechaImpresion As String)
        Dim archivo = documentoNotificaciones(tabla, fechaImpresion)
        archivo.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        archivo.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' Exports the same notifications report to a PDF file at ruta instead of printing it.
    ''' </summary>
    Friend Sub pdfNotificaciones(tabla As DataTable, fechaImpresion As String, ruta As String)
        Dim descontrol As New InformesCrystal.DiskFileDestinationOptions
        Dim pdfOption As New InformesCrystal.PdfRtfWordFormatOptions()

        Dim archivo = documentoNotificaciones(tabla, fechaImpresion)
        descontrol.DiskFileName = ruta
        With archivo.ExportOptions
            .DestinationOptions = descontrol
            .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
        End With
        archivo.Export()
        archivo.Close()
    End Sub

    ''' <summary>
    ''' Builds the notifications report for both the print and the PDF path; declared without a
    ''' type, it returns an Object.
    ''' </summary>
    Private Function documentoNotificaciones(tabla As DataTable, fechaImpresion As String)
        Dim archivo As New rptNotificaciones
        archivo.SetDataSource(tabla)
        ' Activity 0 selects the file "logo_atv0"; when it is missing the parameter receives "".
        archivo.SetParameterValue("img", obtenerLogo(CInt(0)))
        ' Company name and tax id are read from labels on the main form, so that form must be
        ' loaded.
        archivo.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        archivo.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        archivo.SetParameterValue("prmFecha", fechaImpresion)

        Return archivo
    End Function
    ''' <summary>
    ''' Places the image on a single A4 page, scaled to fit inside 20-point margins and centred, and
    ''' saves it as "documento.pdf" in the storage folder or the application folder. The same file
    ''' is overwritten on every call, and the path is returned; a Nothing image returns "".
    ''' </summary>
    Friend Function imagen_pdf(image As Image) As String

        If image Is Nothing Then
            Return ""
        End If

        ' Ruta temporal
        Dim rutaPDF As String = IO.Path.Combine(If(Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos") <> "", RWCONTROL("almacenamiento_archivos"), My.Application.Info.DirectoryPath), "documento.pdf")

        ' Crear documento PDF
        Dim pdf As New PdfDocument()

        ' Añadir página A4 con márgenes de 20 puntos
        Dim page As PdfPageBase = pdf.Pages.Add(PdfPageSize.A4, New PdfMargins(20))
        ' Copied into a new Bitmap before conversion to a PDF image.
        Dim bmp As New Bitmap(image)
        ' Convertir Image a PdfImage
        Dim pdfImage As PdfImage = PdfImage.FromImage(bmp)

        ' Obtener tamaño disponible en la página (respetando márgenes)
        Dim pageWidth As Single = page.Canvas.ClientSize.Width
        Dim pageHeight As Single = page.Canvas.ClientSize.Height

        ' Calcular escalado proporcional
        Dim imageWidth As Single = pdfImage.Width
        Dim imageHeight As Single = pdfImage.Height

        Dim scaleX As Single = pageWidth / imageWidth
        Dim scaleY As Single = pageHeight / imageHeight
        ' The smaller ratio makes the image fit both sides while keeping its aspect ratio; it can
        ' exceed 1, so small images are enlarged. For example, a 555×802 area and a 1000×2000
        ' image give 0.555 and 0.401, so 0.401 is used.
        Dim scale As Single = Math.Min(scaleX, scaleY)

        ' With that example the drawn size is about 401×802.
        Dim drawWidth As Single = imageWidth * scale
        Dim drawHeight As Single = imageHeight * scale

        ' Centrar imagen
        Dim x As Single = (pageWidth - drawWidth) / 2
        ' The offsets centre the image inside the client area; the example gives x = (555−401)/2 =
        ' 77 and y = 0.
        Dim y As Single = (pageHeight - drawHeight) / 2

        ' Dibujar imagen
        page.Canvas.DrawImage(pdfImage, x, y, drawWidth, drawHeight)

        ' Guardar PDF
        pdf.SaveToFile(rutaPDF)
        ' The file is complete once SaveToFile returns; Close releases the document.
        pdf.Close()

        Return rutaPDF
    End Function

    Friend Function enviarNotificacionesPush(idEmpresa As Integer, todos As Boolean, titulo As String, cuerpo As String, Optional dataJson As String = "") As String
        Dim urlAPI As String = RWCONTROL("webservice") & "/archivo/api_valdenor_neo/modelos/notificacionesPush.php"

        Using cliente As New Net.Http.HttpClient()
            ' Requests that take longer than 60 seconds are cancelled.
            cliente.Timeout = TimeSpan.FromSeconds(60)

            Dim listaPost As New List(Of KeyValuePair(Of String, String)) From {
                New KeyValuePair(Of String, String)("idEmpresa", idEmpresa.ToString()),
                New KeyValuePair(Of String, String)("todos", If(todos, "1", "0")),
                New KeyValuePair(Of String, String)("title", titulo),
                New KeyValuePair(Of String, String)("body", cuerpo)
            }
            ' The data field is sent only when dataJson has non-blank content.
            If Not String.IsNullOrWhiteSpace(dataJson) Then
                listaPost.Add(New KeyValuePair(Of String, String)("data", dataJson))
            End If

            Using formulario As New Net.Http.FormUrlEncodedContent(listaPost)
                Dim respuesta = cliente.PostAsync(urlAPI, formulario).Result
                Dim resultado As String = respuesta.Content.ReadAsStringAsync().Result

                If Not respuesta.IsSuccessStatusCode Then
                    Throw New Exception(String.Format("Error HTTP {0} enviando push: {1}", CInt(respuesta.StatusCode), resultado))
                End If

                Return resultado
            End Using
        End Using
    End Function

    '------------------------------------------------------------------
    ' Certificado electrónico
    '------------------------------------------------------------------

    ''' <summary>
    ''' Comprueba si el servidor dispone de certificado electrónico para
    ''' la empresa indicada.
    ''' </summary>
    ''' <param name="idEmpresa">Identificador de la empresa</param>
    ''' <returns>True si existe certificado, False en caso contrario</returns>
    Friend Function comprobarExisteCertificadoElectronico(idEmpresa As Integer) As Boolean
        ' Posts idEmpresa with the server credentials and reads the "existe" flag of the JSON
        ' reply. Any error, network or parsing, is shown in a message box and returns False.
        Try
            Dim urlAPI As String = RWCONTROL("webservice") & "/archivo/api_valdenor_neo/modelos/funciones/existe_certificado_electronico.php"
            Using cliente As New WebClient()
                cliente.UseDefaultCredentials = True
                Dim usuarioServidor As String = RWCONTROL("usuarioservidor").ToString()
                ' One specific server account name is replaced by another before the credentials
                ' are built; the same substitution appears in the delete and upload functions.
                If usuarioServidor = "asesoria" Then usuarioServidor = "asesoria1"
                cliente.Credentials = New NetworkCredential(usuarioServidor, RWCONTROL("contrasenaservidor").ToString())

                Dim listaPost As New Collections.Specialized.NameValueCollection()
                listaPost.Add("idEmpresa", idEmpresa.ToString())

                ' UploadValues sends the collection as a URL-encoded POST and returns the raw
                ' response bytes, decoded as UTF-8 below.
                Dim response As Byte() = cliente.UploadValues(urlAPI, "POST", listaPost)
                Dim resultado As String = Text.Encoding.UTF8.GetString(response)
                Dim objeto As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(resultado)

                Return CBool(objeto("existe"))
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Elimina el certificado electrónico asociado a una empresa en el
    ''' servidor.
    ''' </summary>
    ''' <param name="idEmpresa">Identificador de la empresa</param>
    ''' <returns>True si se ha eliminado, False si no existía o si se ha
    ''' producido algún error</returns>
    Friend Function eliminarCertificadoElectronico(idEmpresa As Integer) As Boolean
        ' Asks the server to delete the company's certificate. The JSON reply carries ok,
        ' eliminado and message: ok False shows the server's message and returns False, while ok
        ' True returns eliminado, which is False when there was nothing to delete.
        Try
            Dim urlAPI As String = RWCONTROL("webservice").ToString() & "/archivo/api_valdenor_neo/modelos/funciones/eliminar_certificado_electronico.php"
            Using cliente As New WebClient()
                Dim usuarioServidor As String = RWCONTROL("usuarioservidor").ToString()
                If usuarioServidor = "asesoria" Then usuarioServidor = "asesoria1"
                cliente.Credentials = New NetworkCredential(usuarioServidor, RWCONTROL("contrasenaservidor").ToString())

                Dim listaPost As New Collections.Specialized.NameValueCollection()
                listaPost.Add("idEmpresa", idEmpresa.ToString())
                Dim response As Byte() = cliente.UploadValues(urlAPI, "POST", listaPost)
                Dim resultado As String = Text.Encoding.UTF8.GetString(response)
                Dim objeto As Newtonsoft.Json.Linq.JObject = Newtonsoft.Json.Linq.JObject.Parse(resultado)

                Dim ok As Boolean = objeto.Value(Of Boolean)("ok")
                Dim eliminado As Boolean = objeto.Value(Of Boolean)("eliminado")
                Dim message As String = objeto.Value(Of String)("message")

                If Not ok Then
                    MessageBox.Show(message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                Return eliminado
            End Using
        Catch ex As WebException
            ' For HTTP errors that carry a response, the body sent by the server replaces this
            ' default text before it is shown.
            Dim textoError As String = "No se ha podido conectar con el servidor."
            If ex.Response IsNot Nothing Then
                Using stream As IO.Stream = ex.Response.GetResponseStream()
                    Using sr As New IO.StreamReader(stream)
                        textoError = sr.ReadToEnd()
                    End Using
                End Using
            End If
            MessageBox.Show(textoError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    '------------------------------------------------------------------
    ' Subir Certificado Electrónico
    '------------------------------------------------------------------

    ''' <summary>
    ''' Comprueba que el certificado seleccionado existe, tiene extensión
    ''' compatible, se puede abrir con la contraseña introducida, tiene
    ''' clave privada y está vigente.
    ''' </summary>
    ''' <param name="rutaCertificado">Ruta local del certificado seleccionado</param>
    ''' <param name="passwordCertificado">Contraseña del certificado</param>
    ''' <returns>Cadena vacía si el certificado es correcto; en caso
    ''' contrario, mensaje de error para mostrar al usuario</returns>
    Friend Function comprobarCertificadoElectronico(rutaCertificado As String, passwordCertificado As String) As String
        ' Checks run in order: path given, file present, .p12 or .pfx extension, opens with the
        ' password, has a private key, and the current time lies within the validity period. The
        ' first failed check returns its message, and "" means the certificate passed them all.
        Try
            If String.IsNullOrWhiteSpace(rutaCertificado) Then
                Return "No se ha indicado la ruta del certificado."
            End If

            If Not IO.File.Exists(rutaCertificado) Then
                Return "No se encuentra el certificado seleccionado."
            End If

            Dim extension As String = IO.Path.GetExtension(rutaCertificado).ToLowerInvariant()
            If extension <> ".p12" AndAlso extension <> ".pfx" Then
                Return "El archivo debe tener extensión .p12 o .pfx."
            End If

            Dim certificado As X509Certificate2
            Try
                ' Any CryptographicException while loading is reported as a wrong password,
                ' including one caused by a damaged file.
                certificado = New X509Certificate2(rutaCertificado, passwordCertificado, X509KeyStorageFlags.UserKeySet Or X509KeyStorageFlags.Exportable)
            Catch exPassword As CryptographicException
                Return "La contraseña del certificado no es correcta."
            End Try

            ' Using on the already-created variable disposes the certificate on every return path
            ' below.
            Using certificado
                If Not certificado.HasPrivateKey Then
                    Return "El certificado no contiene una clave privada."
                End If

                ' NotBefore and NotAfter are in local time, like Date.Now, and are formatted as
                ' dd/MM/yyyy HH:mm:ss in the message.
                If Date.Now < certificado.NotBefore Then
                    Return "El certificado todavía no es válido. Será válido desde el " &
                           certificado.NotBefore.ToString("dd/MM/yyyy HH:mm:ss") & "."
                End If

                If Date.Now > certificado.NotAfter Then
                    Return "El certificado está caducado desde el " &
                           certificado.NotAfter.ToString("dd/MM/yyyy HH:mm:ss") & "."
                End If

                Return ""
            End Using
        Catch ex As Exception
            ' Any other failure returns its exception message as the error text.
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Sube un certificado electrónico al servidor asociándolo a una empresa.
    ''' </summary>
    ''' <param name="idEmpresa">Identificador de la empresa</param>
    ''' <param name="rutaCertificado">Ruta local del archivo del certificado</param>
    ''' <returns>True si se ha subido correctamente, False si se ha producido
    ''' cualquier error</returns>
    Friend Async Function subirCertificadoElectronico(idEmpresa As Integer, rutaCertificado As String) As Task(Of Boolean)
        ' Validation failures throw and are caught by the general Catch at the end, which shows
        ' the message and returns False. Path and extension are checked again here, but the
        ' certificate itself is not opened. Success requires both an HTTP success status and ok
        ' True in the JSON reply.
        Try
            If idEmpresa <= 0 Then
                Throw New ArgumentException("El id de empresa no es válido.")
            End If

            If String.IsNullOrWhiteSpace(rutaCertificado) Then
                Throw New ArgumentException("No se ha indicado la ruta del certificado.")
            End If

            If Not IO.File.Exists(rutaCertificado) Then
                Throw New IO.FileNotFoundException("No se encuentra el certificado seleccionado.", rutaCertificado)
            End If

            Dim extension As String = IO.Path.GetExtension(rutaCertificado).ToLowerInvariant()
            If extension <> ".p12" AndAlso extension <> ".pfx" Then
                Throw New ArgumentException("El certificado debe tener extensión .p12 o .pfx.")
            End If

            ' Trailing slashes are trimmed from the base so the joined URL has a single slash.
            Dim urlApi As String = RWCONTROL("webservice").ToString().TrimEnd("/"c) & "/archivo/api_valdenor_neo/modelos/funciones/subir_certificado_electronico.php"
            Dim usuarioServidor As String = RWCONTROL("usuarioservidor").ToString()

            If usuarioServidor = "asesoria" Then
                usuarioServidor = "asesoria1"
            End If

            Dim manejador As New Net.Http.HttpClientHandler()
            manejador.Credentials = New NetworkCredential(usuarioServidor, RWCONTROL("contrasenaservidor").ToString())
            ' PreAuthenticate sends the credentials with requests that follow the first
            ' authentication challenge.
            manejador.PreAuthenticate = True

            Using cliente As New Net.Http.HttpClient(manejador)
                cliente.Timeout = TimeSpan.FromSeconds(60)

                Using contenidoFormulario As New Net.Http.MultipartFormDataContent()
                    contenidoFormulario.Add(New Net.Http.StringContent(idEmpresa.ToString()), "idEmpresa")

                    ' Subir el archivo tal cual: el backend valida el binario.
                    Dim bytesCertificado() As Byte = IO.File.ReadAllBytes(rutaCertificado)

                    ' The file travels as a binary part named "certificado", carrying the local
                    ' file name, next to the "idEmpresa" text part.
                    Using contenidoCertificado As New Net.Http.ByteArrayContent(bytesCertificado)
                        contenidoCertificado.Headers.ContentType = New Net.Http.Headers.MediaTypeHeaderValue("application/x-pkcs12")
                        contenidoFormulario.Add(contenidoCertificado, "certificado", IO.Path.GetFileName(rutaCertificado))

                        Dim respuesta = Await cliente.PostAsync(urlApi, contenidoFormulario)
                        Dim resultado As String = Await respuesta.Content.ReadAsStringAsync()
                        Dim objeto = Newtonsoft.Json.Linq.JObject.Parse(resultado)
                        ' A missing or null "ok" counts as failure.
                        Dim ok As Boolean = objeto.Value(Of Boolean?)("ok").GetValueOrDefault(False)
                        Dim message As String = objeto.Value(Of String)("message")

                        ' A fallback message is used when the server sends none.
                        If String.IsNullOrWhiteSpace(message) Then
                            message = If(ok, "Certificado subido correctamente.", "No se ha podido subir el certificado.")
                        End If

                        ' Either an HTTP error status or ok False shows the message and returns
                        ' False.
                        If Not respuesta.IsSuccessStatusCode OrElse Not ok Then
                            MessageBox.Show(message, "Error al subir el certificado", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If

                        Return True
                    End Using
                End Using
            End Using
        Catch ex As Newtonsoft.Json.JsonException
            ' Reached when the reply body is not valid JSON; the more specific Catch blocks
            ' precede the general one, so these titles are used first.
            MessageBox.Show("El servidor no ha devuelto una respuesta JSON válida." & Environment.NewLine & ex.Message,
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Net.Http.HttpRequestException
            MessageBox.Show("No se ha podido conectar con el servidor." & Environment.NewLine & ex.Message,
                            "Error de conexión", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes every control from the panel and disposes it.
    ''' </summary>
    Friend Sub vaciarPanel(ByVal pn As Panel)
        ' The controls are copied to an array first because disposing a control removes it from
        ' its parent's collection, which would change the collection during the loop. For an empty
        ' panel the array has no elements and nothing is disposed.
        Dim anteriores(pn.Controls.Count - 1) As Control
        pn.Controls.CopyTo(anteriores, 0)
        ' The panel is cleared before disposal, so it no longer holds any of the controls being
        ' disposed.
        pn.Controls.Clear()
        For Each c As Control In anteriores
            c.Dispose()
        Next
    End Sub

End Module
