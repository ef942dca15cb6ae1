' Stand-in for the Tesseract .NET wrapper (namespace Tesseract), which is not served here.
' Only the members that ElreLix calls; the work is handed to Debian's libtesseract (C API) and
' Leptonica (packages tesseract-ocr, tesseract-ocr-eng/-spa).
Imports System.Runtime.InteropServices

Namespace Global.Tesseract

    Public Enum PageSegMode
        SingleBlock = 6
    End Enum

    Public Enum EngineMode
        [Default] = 3
    End Enum

    Public Enum PageIteratorLevel
        Word = 3
    End Enum

    Public Structure Rect
        Public X1, Y1, X2, Y2 As Integer
        Public ReadOnly Property Width As Integer
            Get
                Return X2 - X1
            End Get
        End Property
        Public ReadOnly Property Height As Integer
            Get
                Return Y2 - Y1
            End Get
        End Property
    End Structure

    Friend NotInheritable Class Nativo
        Friend Const TESS As String = "libtesseract.so.5"
        Friend Const LEPT As String = "liblept.so.5"
        <DllImport(TESS)> Friend Shared Function TessBaseAPICreate() As IntPtr
        End Function
        <DllImport(TESS)> Friend Shared Function TessBaseAPIInit2(h As IntPtr, datapath As String, lang As String, oem As Integer) As Integer
        End Function
        <DllImport(TESS)> Friend Shared Sub TessBaseAPISetPageSegMode(h As IntPtr, modo As Integer)
        End Sub
        <DllImport(TESS)> Friend Shared Sub TessBaseAPISetImage2(h As IntPtr, pix As IntPtr)
        End Sub
        <DllImport(TESS)> Friend Shared Function TessBaseAPIRecognize(h As IntPtr, monitor As IntPtr) As Integer
        End Function
        <DllImport(TESS)> Friend Shared Function TessBaseAPIGetUTF8Text(h As IntPtr) As IntPtr
        End Function
        <DllImport(TESS)> Friend Shared Function TessBaseAPIGetIterator(h As IntPtr) As IntPtr
        End Function
        <DllImport(TESS)> Friend Shared Sub TessBaseAPIClear(h As IntPtr)
        End Sub
        <DllImport(TESS)> Friend Shared Sub TessBaseAPIDelete(h As IntPtr)
        End Sub
        <DllImport(TESS)> Friend Shared Sub TessDeleteText(t As IntPtr)
        End Sub
        <DllImport(TESS)> Friend Shared Function TessResultIteratorGetPageIterator(ri As IntPtr) As IntPtr
        End Function
        <DllImport(TESS)> Friend Shared Function TessResultIteratorNext(ri As IntPtr, nivel As Integer) As Integer
        End Function
        <DllImport(TESS)> Friend Shared Function TessResultIteratorGetUTF8Text(ri As IntPtr, nivel As Integer) As IntPtr
        End Function
        <DllImport(TESS)> Friend Shared Sub TessResultIteratorDelete(ri As IntPtr)
        End Sub
        <DllImport(TESS)> Friend Shared Sub TessPageIteratorBegin(pi As IntPtr)
        End Sub
        <DllImport(TESS)> Friend Shared Function TessPageIteratorIsAtBeginningOf(pi As IntPtr, nivel As Integer) As Integer
        End Function
        <DllImport(TESS)> Friend Shared Function TessPageIteratorBoundingBox(pi As IntPtr, nivel As Integer, ByRef izq As Integer, ByRef arriba As Integer, ByRef der As Integer, ByRef abajo As Integer) As Integer
        End Function
        <DllImport(LEPT)> Friend Shared Function pixReadMem(datos As Byte(), tam As UIntPtr) As IntPtr
        End Function
        <DllImport(LEPT)> Friend Shared Sub pixDestroy(ByRef pix As IntPtr)
        End Sub

        ' Texto UTF-8 devuelto por Tesseract, que se libera después de leerlo.
        Friend Shared Function Utf8(p As IntPtr) As String
            If p = IntPtr.Zero Then Return ""
            Dim n As Integer = 0
            Do While Marshal.ReadByte(p, n) <> 0
                n += 1
            Loop
            Dim b(n - 1) As Byte
            Marshal.Copy(p, b, 0, n)
            TessDeleteText(p)
            Return System.Text.Encoding.UTF8.GetString(b)
        End Function
    End Class

    Public Class Pix
        Implements IDisposable
        Friend Handle As IntPtr

        Public Shared Function LoadFromMemory(datos As Byte()) As Pix
            Dim h = Nativo.pixReadMem(datos, New UIntPtr(CULng(datos.Length)))
            If h = IntPtr.Zero Then Throw New IO.IOException("Leptonica no pudo leer la imagen")
            Return New Pix With {.Handle = h}
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If Handle <> IntPtr.Zero Then Nativo.pixDestroy(Handle)
        End Sub
    End Class

    Public Class TesseractEngine
        Implements IDisposable
        Private _api As IntPtr
        Public Property DefaultPageSegMode As PageSegMode

        ''' <summary>Si la carpeta de datos no existe se usan los datos instalados del sistema.</summary>
        Public Sub New(datapath As String, idioma As String, modo As EngineMode)
            _api = Nativo.TessBaseAPICreate()
            ' If Init2 fails, this stub throws InvalidOperationException. The Tesseract .NET
            ' wrapper throws TesseractException in that case, so a caller that catches
            ' TesseractException will not catch this one.
            If Nativo.TessBaseAPIInit2(_api, If(IO.Directory.Exists(datapath), datapath, Nothing), idioma, modo) <> 0 Then
                Nativo.TessBaseAPIDelete(_api)
                _api = IntPtr.Zero
                Throw New InvalidOperationException("No se pudo iniciar Tesseract con el idioma " & idioma)
            End If
        End Sub

        ''' <summary>
        ''' This stub always uses DefaultPageSegMode, while the wrapper's Process also takes an
        ''' optional page segmentation mode. The wrapper also throws InvalidOperationException while
        ''' an earlier Page is still undisposed. This stub has no such check, so a second Process
        ''' call replaces the results that an earlier Page or ResultIterator still reads through the
        ''' same engine handle.
        ''' </summary>
        Public Function Process(imagen As Pix) As Page
            Nativo.TessBaseAPISetPageSegMode(_api, DefaultPageSegMode)
            Nativo.TessBaseAPISetImage2(_api, imagen.Handle)
            If Nativo.TessBaseAPIRecognize(_api, IntPtr.Zero) <> 0 Then Throw New InvalidOperationException("Tesseract no pudo reconocer la imagen")
            Return New Page(_api)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _api <> IntPtr.Zero Then Nativo.TessBaseAPIDelete(_api)
            _api = IntPtr.Zero
        End Sub
    End Class

    Public Class Page
        Implements IDisposable
        Private ReadOnly _api As IntPtr

        Friend Sub New(api As IntPtr)
            _api = api
        End Sub

        Public Function GetText() As String
            Return Nativo.Utf8(Nativo.TessBaseAPIGetUTF8Text(_api))
        End Function

        Public Function GetIterator() As ResultIterator
            Return New ResultIterator(Nativo.TessBaseAPIGetIterator(_api))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Nativo.TessBaseAPIClear(_api)
        End Sub
    End Class

    Public Class ResultIterator
        Implements IDisposable
        Private _ri As IntPtr

        Friend Sub New(ri As IntPtr)
            _ri = ri
        End Sub

        Private ReadOnly Property Pagina As IntPtr
            Get
                Return Nativo.TessResultIteratorGetPageIterator(_ri)
            End Get
        End Property

        Public Sub Begin()
            If _ri <> IntPtr.Zero Then Nativo.TessPageIteratorBegin(Pagina)
        End Sub

        Public Function [Next](nivel As PageIteratorLevel) As Boolean
            Return _ri <> IntPtr.Zero AndAlso Nativo.TessResultIteratorNext(_ri, nivel) <> 0
        End Function

        Public Function IsAtBeginningOf(nivel As PageIteratorLevel) As Boolean
            Return _ri <> IntPtr.Zero AndAlso Nativo.TessPageIteratorIsAtBeginningOf(Pagina, nivel) <> 0
        End Function

        Public Function GetText(nivel As PageIteratorLevel) As String
            If _ri = IntPtr.Zero Then Return ""
            Return Nativo.Utf8(Nativo.TessResultIteratorGetUTF8Text(_ri, nivel))
        End Function

        Public Function TryGetBoundingBox(nivel As PageIteratorLevel, ByRef caja As Rect) As Boolean
            If _ri = IntPtr.Zero Then Return False
            Return Nativo.TessPageIteratorBoundingBox(Pagina, nivel, caja.X1, caja.Y1, caja.X2, caja.Y2) <> 0
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _ri <> IntPtr.Zero Then Nativo.TessResultIteratorDelete(_ri)
            _ri = IntPtr.Zero
        End Sub
    End Class
End Namespace
