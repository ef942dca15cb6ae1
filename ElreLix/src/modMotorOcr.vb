Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' Motor OCR ligero propio. Llama directamente a Tesseract (tesseract41.dll) y a
''' Leptonica (leptonica-1.80.0.dll), que solo sirve para pasar la imagen en memoria.
'''
''' La imagen entra como PGM en memoria (sin archivos temporales) y el resultado sale
''' como TSV (una palabra por línea), que se convierte en posiciones de las palabras
''' sobre la página.
''' </summary>
Partial Module modMotorOcr
    Friend Const ACTIVADO As Boolean = True

    ' Límite en memoria para una página. Por encima se reduce antes de analizarla.
    Private Const MAX_PIXELES_PAGINA As Long = 13000000

    ' El análisis se lanza en un hilo con pila amplia porque Tesseract consume
    ' bastante pila y los hilos del sistema la tienen menor.
    Private Const PILA_HILO As Integer = 16 * 1024 * 1024

    Private Const TESS_DLL As String = "tesseract41.dll"
    Private Const LEPT_DLL As String = "leptonica-1.80.0.dll"
    ''' <summary>
    ''' Fully automatic page segmentation, without orientation and script detection.
    ''' </summary>
    Private Const PSM_AUTO As Integer = 3

    <DllImport(TESS_DLL, CallingConvention:=CallingConvention.Cdecl)>
    Private Function TessBaseAPICreate() As IntPtr
    End Function

    ''' <summary>
    ''' Strings go as ANSI; with best-fit mapping off, characters without an ANSI equivalent are not
    ''' swapped for look-alikes.
    ''' </summary>
    <DllImport(TESS_DLL, CallingConvention:=CallingConvention.Cdecl, CharSet:=CharSet.Ansi, BestFitMapping:=False)>
    Private Function TessBaseAPIInit3(handle As IntPtr, datapath As String, language As String) As Integer
    End Function

    <DllImport(TESS_DLL, CallingConvention:=CallingConvention.Cdecl)>
    Private Sub TessBaseAPISetPageSegMode(handle As IntPtr, mode As Integer)
    End Sub

    <DllImport(TESS_DLL, CallingConvention:=CallingConvention.Cdecl)>
    Private Sub TessBaseAPISetImage2(handle As IntPtr, pix As IntPtr)
    End Sub

    <DllImport(TESS_DLL, CallingConvention:=CallingConvention.Cdecl)>
    Private Sub TessBaseAPISetSourceResolution(handle As IntPtr, ppi As Integer)
    End Sub

    <DllImport(TESS_DLL, CallingConvention:=CallingConvention.Cdecl)>
    Private Function TessBaseAPIRecognize(handle As IntPtr, monitor As IntPtr) As Integer
    End Function

    <DllImport(TESS_DLL, CallingConvention:=CallingConvention.Cdecl)>
    Private Function TessBaseAPIGetTsvText(handle As IntPtr, pageNumber As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Text returned by TessBaseAPIGetTsvText must be freed with this call, not with a .NET
    ''' allocator.
    ''' </summary>
    <DllImport(TESS_DLL, CallingConvention:=CallingConvention.Cdecl)>
    Private Sub TessDeleteText(text As IntPtr)
    End Sub

    <DllImport(TESS_DLL, CallingConvention:=CallingConvention.Cdecl)>
    Private Sub TessBaseAPIClear(handle As IntPtr)
    End Sub

    ''' <summary>
    ''' size_t is 4 or 8 bytes depending on the process, and UIntPtr follows it.
    ''' </summary>
    <DllImport(LEPT_DLL, CallingConvention:=CallingConvention.Cdecl)>
    Private Function pixReadMem(data As Byte(), size As UIntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Leptonica takes the address of the pointer and sets it to zero after freeing, hence ByRef.
    ''' </summary>
    <DllImport(LEPT_DLL, CallingConvention:=CallingConvention.Cdecl)>
    Private Sub pixDestroy(ByRef pix As IntPtr)
    End Sub

    Private _api As IntPtr = IntPtr.Zero
    Private _nativasCargadas As Boolean = False

    ' Tesseract no es seguro para usarlo en más de un hilo a la vez. Todas las
    ' llamadas se hacen de una en una mediante este bloqueo.
    Private ReadOnly _bloqueoTesseract As New Object

    ' Protege la cola de páginas pendientes de analizar.
    Private ReadOnly _bloqueoCola As New Object

    ' Protege la escritura del archivo de traza.
    Private ReadOnly _bloqueoTraza As New Object

    Private ReadOnly _rutaTraza As String = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "Valdenor", "ElreLix", "interprete.log")

    Private _imagenAnalizada As Image

    Private _tareaAnalisis As Task(Of AnalisisPagina)

    Private _pendiente As Pendiente

    ' Indica si el hilo de análisis está en marcha.
    Private _trabajando As Boolean

    ''' <summary>
    ''' A first group of one to three digits, then groups of exactly three, then one or two
    ''' decimals: "12,345.6" and "1.234,56" match, "1234,567" does not.
    ''' </summary>
    Private ReadOnly _reImporte As New Regex("^-?(\d{1,3}([.,\s]\d{3})+|\d+)([.,]\d{1,2})$", RegexOptions.Compiled)
    ''' <summary>
    ''' Unanchored, and only the first match is checked, so an invalid first date hides a valid
    ''' later one.
    ''' </summary>
    Private ReadOnly _reFecha As New Regex("(\d{1,2})[/\-.](\d{1,2})[/\-.](\d{4}|\d{2})", RegexOptions.Compiled)
    Private ReadOnly _rePorcentaje As New Regex("^\d{1,2}([.,]\d{1,2})?$", RegexOptions.Compiled)
    Private ReadOnly _culturaEs As New CultureInfo("es-ES")

    ''' <summary>
    ''' Añade un mensaje con su marca de tiempo, el hilo y los megaoctetos de memoria
    ''' privada del proceso a interprete.log, en LocalApplicationData. Si el archivo
    ''' supera 2 MB se borra antes de escribir. Los fallos de la traza se ignoran para
    ''' que no tumben el análisis.
    ''' </summary>
    Friend Sub Traza(mensaje As String)
        Try
            SyncLock _bloqueoTraza
                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(_rutaTraza))
                ' Si el archivo pesa ya más de 2 MB se empieza de nuevo.
                Dim archivoTraza As New System.IO.FileInfo(_rutaTraza)
                ' 2097152 bytes is 2 MB. The size is checked before writing, so the file can pass
                ' it slightly and is then deleted whole.
                If archivoTraza.Exists AndAlso archivoTraza.Length > 2097152 Then
                    archivoTraza.Delete()
                End If
                Dim megas As Long = 0
                Using proceso = System.Diagnostics.Process.GetCurrentProcess()
                    ' Integer division: 1.9 MB is logged as 1MB.
                    megas = proceso.PrivateMemorySize64 \ 1048576
                End Using
                System.IO.File.AppendAllText(_rutaTraza, Date.Now.ToString("dd/MM/yyyy HH:mm:ss.fff") & " [h" & System.Threading.Thread.CurrentThread.ManagedThreadId & " " & megas & "MB] " & mensaje & Environment.NewLine)
            End SyncLock
        Catch
        End Try
    End Sub

    Private Sub CargarNativas()
        If _nativasCargadas Then Exit Sub
        ' Con Any CPU el proceso puede ser de 64 o 32 bits. Las librerías están
        ' compiladas para ambas arquitecturas y se carga la del proceso.
        Dim carpeta As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, If(Environment.Is64BitProcess, "x64", "x86"))
        ' Leptonica is loaded first because Tesseract depends on it; both come from the folder of
        ' the process architecture.
        Dim lepton As IntPtr = NativeLibrary.Load(Path.Combine(carpeta, LEPT_DLL))
        Dim tess As IntPtr = NativeLibrary.Load(Path.Combine(carpeta, TESS_DLL))
        Try
            ' DllImport declarations with these names resolve to the handles just loaded; any
            ' other name returns IntPtr.Zero and falls back to the default search.
            NativeLibrary.SetDllImportResolver(GetType(modMotorOcr).Assembly, Function(nombre, ensamblado, ruta)
                                                                                  If String.Equals(nombre, TESS_DLL, StringComparison.OrdinalIgnoreCase) Then Return tess
                                                                                  If String.Equals(nombre, LEPT_DLL, StringComparison.OrdinalIgnoreCase) Then Return lepton
                                                                                  Return IntPtr.Zero
                                                                              End Function)
        Catch ex As InvalidOperationException
            ' Ya estaba instalado (solo se admite uno por ensamblado), no se hace nada.
        End Try
        _nativasCargadas = True
    End Sub

    ''' <summary>
    ''' Convierte la salida TSV de Tesseract en palabras. Solo se toman las filas de
    ''' nivel 5 (palabra); la línea se identifica por página, bloque, párrafo y línea.
    ''' La confianza se lee con la cultura invariante.
    ''' </summary>
    Private Function LeerTsv(tsv As String) As List(Of PalabraTsv)
        Dim palabras As New List(Of PalabraTsv)
        If String.IsNullOrEmpty(tsv) Then Return palabras
        Dim lineas As New Dictionary(Of String, Integer) ' Número de línea por clave de agrupación
        For Each fila As String In tsv.Split(ControlChars.Lf)
            Dim campos() As String = fila.TrimEnd(ControlChars.Cr).Split(ControlChars.Tab)
            ' Rows with fewer than 12 columns or of another level (page, block, paragraph, line)
            ' are skipped.
            If campos.Length < 12 OrElse campos(0) <> "5" Then Continue For ' Toma solo las que son palabras
            Dim texto As String = campos(11).Trim()
            Dim x, y, ancho, alto As Integer
            ' Words with empty text or a box that does not parse are dropped.
            If texto = "" OrElse Not Integer.TryParse(campos(6), x) OrElse Not Integer.TryParse(campos(7), y) OrElse Not Integer.TryParse(campos(8), ancho) OrElse Not Integer.TryParse(campos(9), alto) Then Continue For
            Dim confianza As Single = 0
            ' Confidence stays 0 when the column does not parse.
            Single.TryParse(campos(10), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, confianza)
            Dim clave As String = campos(1) & "." & campos(2) & "." & campos(3) & "." & campos(4)
            Dim idLinea As Integer
            If Not lineas.TryGetValue(clave, idLinea) Then
                idLinea = lineas.Count + 1
                lineas(clave) = idLinea
            End If
            palabras.Add(New PalabraTsv With {.Texto = texto, .Caja = New Rectangle(x, y, ancho, alto), .Confianza = confianza, .Linea = idLinea})
        Next
        Return palabras
    End Function

    ''' <summary>
    ''' Reconoce una imagen PGM con Tesseract en el modo de segmentación indicado y devuelve sus
    ''' palabras. Quien llama tiene tomado _bloqueoTesseract.
    ''' </summary>
    Private Function ReconocerPalabras(pgm() As Byte, resolucion As Integer, modo As Integer) As List(Of PalabraTsv)
        CargarNativas()
        Return LeerTsv(TsvTesseract(pgm, resolucion, modo))
    End Function

    ' Aparte de ReconocerPalabras para que Mono enlace sus llamadas nativas cuando CargarNativas
    ' ya ha indicado las librerías.
    Private Function TsvTesseract(pgm() As Byte, resolucion As Integer, modo As Integer) As String
        If _api = IntPtr.Zero Then
            Dim api As IntPtr = TessBaseAPICreate()
            ' Sin carpeta tessdata junto al programa se usan los datos instalados en el sistema.
            Dim datos As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "tessdata")
            If TessBaseAPIInit3(api, If(Directory.Exists(datos), datos, Nothing), "spa") <> 0 Then Throw New InvalidOperationException("No se pudo iniciar Tesseract")
            _api = api
        End If
        Dim pix As IntPtr = pixReadMem(pgm, New UIntPtr(CULng(pgm.Length)))
        If pix = IntPtr.Zero Then Throw New InvalidOperationException("Leptonica no pudo leer la imagen")
        Try
            TessBaseAPISetPageSegMode(_api, modo)
            TessBaseAPISetImage2(_api, pix)
            TessBaseAPISetSourceResolution(_api, resolucion)
            If TessBaseAPIRecognize(_api, IntPtr.Zero) <> 0 Then Throw New InvalidOperationException("Tesseract no pudo reconocer la imagen")
            Dim texto As IntPtr = TessBaseAPIGetTsvText(_api, 0)
            Try
                ' El TSV viene en UTF-8.
                Dim largo As Integer = 0
                Do While Marshal.ReadByte(texto, largo) <> 0
                    largo += 1
                Loop
                Dim bytes(largo - 1) As Byte
                Marshal.Copy(texto, bytes, 0, largo)
                Return System.Text.Encoding.UTF8.GetString(bytes)
            Finally
                TessDeleteText(texto)
            End Try
        Finally
            TessBaseAPIClear(_api)
            pixDestroy(pix)
        End Try
    End Function

    Friend Sub PrecargarMotores()
    End Sub

    ' Convierte la imagen a PGM en gris de 8 bits, a la escala pedida.
    Private Function ImagenAPgm(imagen As Image, escala As Double, ByRef ancho As Integer, ByRef alto As Integer) As Byte()
        Dim lienzo As Bitmap = Nothing
        Dim hayQueLiberar As Boolean = False
        ' Scales below 0.999 and images that are not bitmaps are redrawn; the white fill makes
        ' transparent areas white.
        If escala < 0.999 OrElse TypeOf imagen IsNot Bitmap Then
            ' Se redibuja en 24 bits sobre fondo blanco a la escala pedida.
            ancho = Math.Max(1, CInt(imagen.Width * escala))
            alto = Math.Max(1, CInt(imagen.Height * escala))
            lienzo = New Bitmap(ancho, alto, PixelFormat.Format24bppRgb)
            hayQueLiberar = True
            Using g = Graphics.FromImage(lienzo)
                g.Clear(Color.White)
                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBilinear
                g.DrawImage(imagen, New Rectangle(0, 0, ancho, alto))
            End Using
        Else
            lienzo = CType(imagen, Bitmap)
            ancho = lienzo.Width
            alto = lienzo.Height
        End If
        Try
            ' Cabecera Netpbm de PGM
            Dim cabecera() As Byte = System.Text.Encoding.ASCII.GetBytes("P5" & vbLf & ancho & " " & alto & vbLf & "255" & vbLf)
            ' PGM rows carry no padding: one byte per pixel after the header.
            Dim pgm(cabecera.Length + ancho * alto - 1) As Byte
            Buffer.BlockCopy(cabecera, 0, pgm, 0, cabecera.Length)
            ' Requesting 24 bits has GDI+ convert bitmaps stored in other pixel formats.
            Dim datos = lienzo.LockBits(New Rectangle(0, 0, ancho, alto), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
            Try
                ' Rows are padded to a multiple of 4 bytes, so the stride can exceed three bytes
                ' per pixel: 5 pixels use 15 bytes of a 16-byte stride. Only the first ancho * 3
                ' bytes of each row are read.
                Dim fila(datos.Stride - 1) As Byte
                Dim destino As Integer = cabecera.Length
                For y As Integer = 0 To alto - 1
                    Marshal.Copy(IntPtr.Add(datos.Scan0, y * datos.Stride), fila, 0, fila.Length)
                    Dim origen As Integer = 0
                    For x As Integer = 0 To ancho - 1
                        ' Luminancia; los bytes van en orden azul, verde, rojo
                        pgm(destino) = CByte((CInt(fila(origen)) * 114 + CInt(fila(origen + 1)) * 587 + CInt(fila(origen + 2)) * 299) \ 1000)
                        destino += 1
                        origen += 3
                    Next
                Next
            Finally
                lienzo.UnlockBits(datos)
            End Try
            Return pgm
        Finally
            If hayQueLiberar Then lienzo.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Resolución que se comunica al motor para la imagen a la escala dada. Si la
    ''' imagen no trae una resolución razonable (entre 50 y 1200 ppp) se toman 350 ppp.
    ''' </summary>
    Private Function Ppp(imagen As Image, escala As Double) As Integer
        Dim resolucion As Double = imagen.HorizontalResolution
        ' A resolution of 0 becomes 350; at scale 0.5 the engine then gets 175 ppp.
        If resolucion < 50 OrElse resolucion > 1200 Then resolucion = 350
        Return CInt(resolucion * escala)
    End Function


    ''' <summary>
    ''' Lee el texto de una imagen con Tesseract en el modo indicado, una línea por
    ''' línea reconocida y en mayúsculas. Si se da un punto de referencia, se añade al
    ''' final, entre almohadillas, la caja (x, y, ancho y alto) de la primera palabra
    ''' que lo contiene.
    ''' </summary>
    Friend Function LeerTexto(imagen As Bitmap, modo As Tesseract.PageSegMode, Optional puntoReferencia As String = "") As String
        If imagen Is Nothing Then Return ""
        Dim ancho, alto As Integer
        ' Scale 1, so the boxes below are in pixels of the given image.
        Dim pgm() As Byte = ImagenAPgm(imagen, 1, ancho, alto)
        Dim resolucion As Integer = Ppp(imagen, 1)
        Dim palabras As List(Of PalabraTsv)
        ' Shares the lock with the background analysis, so this call waits while a page is being
        ' analysed.
        SyncLock _bloqueoTesseract
            palabras = ReconocerPalabras(pgm, resolucion, modo)
        End SyncLock
        Dim sb As New System.Text.StringBuilder
        ' Line numbers start at 1, so the first word always opens a line, with no leading line
        ' break.
        Dim linea As Integer = -1
        For Each p As PalabraTsv In palabras
            If p.Linea <> linea Then
                If sb.Length > 0 Then sb.Append(vbLf)
                linea = p.Linea
            Else
                sb.Append(" "c)
            End If
            sb.Append(p.Texto)
        Next
        Dim texto As String = sb.ToString().Trim().ToUpper()
        If puntoReferencia <> "" Then
            ' Removing every '#' leaves the appended box marker as the only one in the text, as in
            ' "...#120x340x56x18#".
            texto = texto.Replace("#", "")
            ' Contains compares ordinally against upper-cased text, so puntoReferencia only
            ' matches when given in upper case. Only the first matching word counts.
            Dim punto As PalabraTsv = palabras.FirstOrDefault(Function(palabra) palabra.Texto.ToUpper().Contains(puntoReferencia))
            If punto IsNot Nothing Then texto &= "#" & punto.Caja.X & "x" & punto.Caja.Y & "x" & punto.Caja.Width & "x" & punto.Caja.Height & "#"
        End If
        Return texto
    End Function

    ''' <summary>
    ''' Encola el análisis de la página. Si esa misma imagen ya está analizada o en
    ''' curso no se repite. La página pendiente anterior que aún no se ha empezado se
    ''' descarta (su resultado queda en Nothing). El trabajo corre en un hilo aparte,
    ''' que se arranca si no está ya en marcha.
    ''' </summary>
    Friend Sub AnalizarEnSegundoPlano(imagen As Image)
        If imagen Is Nothing Then Exit Sub
        ' Identity comparison: a different Image object with the same pixels is analysed again.
        If ReferenceEquals(imagen, _imagenAnalizada) AndAlso _tareaAnalisis IsNot Nothing Then Exit Sub
        ' Continuations run asynchronously, so completing a job under _bloqueoCola or on the
        ' worker thread never runs waiting code inside that lock or on that thread.
        Dim trabajo As New Pendiente With {.Resultado = New TaskCompletionSource(Of AnalisisPagina)(TaskCreationOptions.RunContinuationsAsynchronously)}
        Try
            ' Una página muy grande se reduce de escala para limitar la memoria; la
            ' resolución que se comunica al motor se ajusta a la misma escala.
            Dim superficie As Long = CLng(imagen.Width) * imagen.Height
            ' The square root shrinks both sides so the area lands on the limit: 5000x4000 =
            ' 20,000,000 pixels gives a scale of about 0.806, roughly 4031x3225 pixels.
            trabajo.Escala = If(superficie > MAX_PIXELES_PAGINA, Math.Sqrt(MAX_PIXELES_PAGINA / superficie), 1)
            ' Scaling the resolution by the same factor keeps the text at its physical size for
            ' the engine: 300 ppp at scale 0.806 becomes 242 ppp.
            trabajo.Ppp = Ppp(imagen, trabajo.Escala)
            Traza("Preparando análisis de página " & imagen.Width & "x" & imagen.Height & " escala " & trabajo.Escala.ToString("0.00"))
            trabajo.Pgm = ImagenAPgm(imagen, trabajo.Escala, trabajo.Ancho, trabajo.Alto)
        Catch ex As Exception
            ' Nothing is queued and the current task is left as it was.
            Traza("No se pudo preparar la página: " & ex.Message)
            Exit Sub
        End Try
        SyncLock _bloqueoCola
            ' The replaced job is completed with Nothing so anyone waiting on its task is released
            ' instead of waiting forever.
            If _pendiente IsNot Nothing Then _pendiente.Resultado.TrySetResult(Nothing)
            _pendiente = trabajo
            _imagenAnalizada = imagen
            _tareaAnalisis = trabajo.Resultado.Task
            ' Only one worker thread runs at a time. The flag is set here and cleared in
            ' Trabajador under the same lock, so a job queued while the worker is finishing is
            ' either taken by it or starts a new thread.
            If Not _trabajando Then
                _trabajando = True
                Dim hilo As New Thread(New ThreadStart(AddressOf Trabajador), PILA_HILO) With {.IsBackground = True, .Name = "Analisis OCR"}
                hilo.Start()
            End If
        End SyncLock
    End Sub

    Private Sub Trabajador()
        Do
            Dim trabajo As Pendiente
            ' Se toma el siguiente trabajo de la cola bajo su bloqueo; si no queda
            ' ninguno, el hilo termina.
            SyncLock _bloqueoCola
                ' Clearing the flag under the same lock as the empty check leaves no moment in
                ' which a job is queued with no thread to take it.
                If _pendiente Is Nothing Then
                    _trabajando = False
                    Exit Do
                End If
                trabajo = _pendiente
                _pendiente = Nothing
            End SyncLock
            Try
                ' A failure is logged and the task completes with Nothing, so waiters never
                ' receive an exception.
                trabajo.Resultado.TrySetResult(Analizar(trabajo))
            Catch ex As Exception
                Traza("Error en el análisis de página: " & ex.ToString())
                trabajo.Resultado.TrySetResult(Nothing)
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Devuelve el análisis de la página, lanzándolo si no se había pedido. Si aún no
    ''' ha terminado y no se quiere esperar, devuelve Nothing; si se espera, lo hace
    ''' con el cursor de espera y como mucho 90 segundos.
    ''' </summary>
    Friend Function ObtenerAnalisis(imagen As Image, esperar As Boolean) As AnalisisPagina
        If imagen Is Nothing Then Return Nothing
        If Not ReferenceEquals(imagen, _imagenAnalizada) OrElse _tareaAnalisis Is Nothing Then
            AnalizarEnSegundoPlano(imagen)
            If Not ReferenceEquals(imagen, _imagenAnalizada) Then Return Nothing
        End If
        ' The task is read once into a local because another call may replace _tareaAnalisis while
        ' this one waits.
        Dim tarea As Task(Of AnalisisPagina) = _tareaAnalisis
        If tarea Is Nothing Then Return Nothing
        If Not tarea.IsCompleted Then
            If Not esperar Then Return Nothing
            Dim cursorAnterior = Windows.Forms.Cursor.Current
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Try
                ' On timeout the analysis keeps running and its task stays current for this image,
                ' so a later call can still pick up the result.
                If Not tarea.Wait(TimeSpan.FromSeconds(90)) Then
                    Traza("El análisis de página tarda demasiado: se usa el método anterior")
                    Return Nothing
                End If
            Catch
                Return Nothing
            Finally
                Windows.Forms.Cursor.Current = cursorAnterior
            End Try
        End If
        Try
            Return tarea.Result
        Catch
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Registra un análisis ya hecho como resultado de la imagen indicada.
    ''' </summary>
    Friend Sub RegistrarAnalisis(imagen As Image, analisis As AnalisisPagina)
        ' The queue is not touched; a job already queued still runs.
        _imagenAnalizada = imagen
        _tareaAnalisis = Task.FromResult(analisis)
    End Sub

    Private Function Analizar(p As Pendiente) As AnalisisPagina
        ' Boxes come back in pixels of the scaled image and are multiplied by the inverse scale to
        ' return to the original page. Rounding can leave the page size a pixel off: 4031 / 0.806
        ' gives about 5001.
        Dim quitarEscala As Single = CSng(1 / p.Escala)
        Dim palabras As New AnalisisPagina With {.Ancho = CInt(p.Ancho * quitarEscala), .Alto = CInt(p.Alto * quitarEscala)}
        ' Se bloquea Tesseract para que no se solape con otro OCR lanzado a la vez.
        SyncLock _bloqueoTesseract
            Traza("Análisis de página: inicio (" & p.Ancho & "x" & p.Alto & ", " & p.Ppp & " ppp)")
            ' La imagen del trabajo no hace falta después del análisis.
            Dim pgm = p.Pgm
            p.Pgm = Nothing
            For Each palabra In ReconocerPalabras(pgm, p.Ppp, PSM_AUTO)
                palabras.Palabras.Add(New PalabraOcr With {.Texto = palabra.Texto.ToUpperInvariant(), .Caja = New RectangleF(palabra.Caja.X * quitarEscala, palabra.Caja.Y * quitarEscala, palabra.Caja.Width * quitarEscala, palabra.Caja.Height * quitarEscala), .Confianza = palabra.Confianza, .Linea = palabra.Linea})
            Next
            Traza("Análisis de página: fin (" & palabras.Palabras.Count & " palabras)")
        End SyncLock
        Return palabras
    End Function

    ''' <summary>
    ''' Texto en mayúsculas con solo letras de la A a la Z y dígitos.
    ''' </summary>
    Friend Function Normalizar(texto As String) As String
        If texto Is Nothing Then Return ""
        ' Letters outside A-Z, such as Ñ or accented vowels, are removed rather than mapped: "Nº
        ' 12-a" gives "N12A".
        Return Regex.Replace(texto.ToUpperInvariant(), "[^0-9A-Z]", "")
    End Function

    ''' <summary>
    ''' Texto normalizado en el que las letras que el OCR suele confundir con dígitos
    ''' se cambian por esos dígitos.
    ''' </summary>
    Friend Function NormalizarCodigo(texto As String) As String
        ' Every replacement produces a digit, so their order does not matter: "B0L-5O" gives
        ' "80150".
        Return Normalizar(texto).Replace("O"c, "0"c).Replace("Q"c, "0"c).Replace("D"c, "0"c).Replace("I"c, "1"c).Replace("L"c, "1"c).Replace("S"c, "5"c).Replace("B"c, "8"c).Replace("Z"c, "2"c)
    End Function

    ''' <summary>
    ''' Indica si el texto parece un importe con decimales. Los porcentajes y las
    ''' fechas no cuentan.
    ''' </summary>
    Friend Function PareceImporte(texto As String) As Boolean
        ' The date pattern is unanchored, so any text containing a date is rejected as an amount.
        If texto.Contains("%"c) OrElse PareceFecha(texto) Then Return False
        ' "1.234,56 €" becomes "1.234,56" and matches; "1234" fails because decimals are required.
        Dim limpio As String = Regex.Replace(texto, "[^0-9.,\-]", "")
        Return limpio <> "" AndAlso _reImporte.IsMatch(limpio)
    End Function

    ''' <summary>
    ''' Primera fecha válida del texto como dd/MM/yyyy, o "" si no hay. Los años de
    ''' dos cifras se toman del 2000 en adelante.
    ''' </summary>
    Friend Function ExtraerFecha(texto As String) As String
        Dim coincidencia As Match = _reFecha.Match(texto)
        If Not coincidencia.Success Then Return ""
        Dim dia As Integer = CInt(coincidencia.Groups(1).Value)
        Dim mes As Integer = CInt(coincidencia.Groups(2).Value)
        Dim anio As Integer = CInt(coincidencia.Groups(3).Value)
        ' Two-digit years map to 2000-2099.
        If anio < 100 Then anio += 2000
        ' "5-3-24" gives "05/03/2024"; "31/02/24" gives "" because February has no 31st.
        If dia < 1 OrElse dia > 31 OrElse mes < 1 OrElse mes > 12 OrElse anio < 2000 OrElse anio > 2100 Then Return ""
        If dia > Date.DaysInMonth(anio, mes) Then Return ""
        Return dia.ToString("00") & "/" & mes.ToString("00") & "/" & anio.ToString()
    End Function

    Friend Function PareceFecha(texto As String) As Boolean
        Return ExtraerFecha(texto) <> ""
    End Function

    ''' <summary>
    ''' Valor de un porcentaje de hasta 30, o -1 si el texto no lo es.
    ''' </summary>
    Friend Function ValorPorcentaje(texto As String) As Double
        Dim limpio As String = texto.Replace("%", "").Trim()
        If Not _rePorcentaje.IsMatch(limpio) Then Return -1
        Dim valor As Double
        ' The dot becomes a comma so both separators read as decimals in es-ES: "10.5%" gives
        ' 10.5, "45" gives -1 for exceeding 30, "100" fails the pattern.
        If Double.TryParse(limpio.Replace(".", ","), NumberStyles.Any, _culturaEs, valor) AndAlso valor <= 30 Then
            Return valor
        End If
        Return -1
    End Function

#Region "Resultado del análisis de página"

    ''' <summary>
    ''' Una palabra reconocida por el motor OCR, en píxeles de la página original.
    ''' Las coordenadas no dependen de la escala a la que se envía la imagen al motor.
    ''' </summary>
    Friend Class PalabraOcr
        Public Texto As String = ""
        Public Caja As RectangleF
        Public Confianza As Single
        Public Linea As Integer ' Número de línea para agrupar las palabras

        Public ReadOnly Property Centro As PointF
            Get
                Return New PointF(Caja.X + Caja.Width / 2, Caja.Y + Caja.Height / 2)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Lista de palabras reconocidas sobre una página. Permite seleccionarlas por zona
    ''' y desplazarlas.
    ''' </summary>
    Friend Class AnalisisPagina
        Public Ancho As Integer
        Public Alto As Integer
        Public Palabras As New List(Of PalabraOcr)

        ''' <summary>
        ''' Centro de una palabra en coordenadas relativas (0-1) de la página.
        ''' </summary>
        Public Function CentroRelativo(p As PalabraOcr) As PointF
            Dim c = p.Centro
            Return New PointF(c.X / Ancho, c.Y / Alto)
        End Function

        ''' <summary>
        ''' Palabras cuyo centro está dentro de una zona de la página, en coordenadas
        ''' relativas. Ordenadas por línea y, en cada línea, de izquierda a derecha.
        ''' </summary>
        Public Function PalabrasEnZona(zona As RectangleF) As List(Of PalabraOcr)
            Dim seleccion As New List(Of PalabraOcr)
            For Each p As PalabraOcr In Palabras
                ' RectangleF.Contains includes the left and top edges and excludes the right and
                ' bottom ones.
                If zona.Contains(CentroRelativo(p)) Then seleccion.Add(p)
            Next
            ' List.Sort is not stable, so words with the same line and X keep no fixed order.
            seleccion.Sort(Function(a, b)
                               If a.Linea <> b.Linea Then Return a.Linea.CompareTo(b.Linea)
                               Return a.Caja.X.CompareTo(b.Caja.X)
                           End Function)
            Return seleccion
        End Function

        ''' <summary>
        ''' Texto de una zona de la página, en coordenadas relativas.
        ''' </summary>
        Public Function TextoEnZona(zona As RectangleF) As String
            Dim seleccion = PalabrasEnZona(zona)
            Return String.Join(" ", (From p As PalabraOcr In seleccion Select p.Texto))
        End Function

        ''' <summary>
        ''' Copia de la página con las palabras desplazadas dx y dy, en píxeles de la
        ''' página. Se descartan las palabras cuyo centro queda fuera de la página.
        ''' </summary>
        Public Function Desplazado(dx As Single, dy As Single) As AnalisisPagina
            Dim resultado As New AnalisisPagina With {.Ancho = Ancho, .Alto = Alto}
            For Each p As PalabraOcr In Palabras
                Dim caja As RectangleF = p.Caja
                caja.X += dx
                caja.Y += dy
                Dim centro As New PointF(caja.X + caja.Width / 2, caja.Y + caja.Height / 2)
                ' A centre exactly on the page edge is kept.
                If centro.X < 0 OrElse centro.Y < 0 OrElse centro.X > Ancho OrElse centro.Y > Alto Then Continue For
                resultado.Palabras.Add(New PalabraOcr With {.Texto = p.Texto, .Caja = caja, .Confianza = p.Confianza, .Linea = p.Linea})
            Next
            Return resultado
        End Function
    End Class

#End Region

#Region "Tipos internos del motor"

    Private Class Pendiente
        ''' <summary>
        ''' Ancho and Alto are the sizes after scaling, matching Pgm.
        ''' </summary>
        Public Pgm() As Byte
        Public Ancho As Integer
        Public Alto As Integer
        Public Escala As Double
        Public Ppp As Integer
        Public Resultado As TaskCompletionSource(Of AnalisisPagina)
    End Class

    ''' <summary>
    ''' Campos de cada palabra de la salida TSV de Tesseract. Columnas usadas:
    ''' 0=nivel, 1-4=página, bloque, párrafo y línea, 6-9=caja, 10=confianza, 11=texto.
    ''' </summary>
    Private Class PalabraTsv
        Public Texto As String
        Public Caja As Rectangle
        Public Confianza As Single
        Public Linea As Integer
    End Class

#End Region

End Module
