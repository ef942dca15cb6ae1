' Stand-in for System.Runtime.InteropServices.NativeLibrary, which .NET Framework 4.8 lacks, for
' Mono on Linux. Load opens the library with dlopen; a Windows DLL that is not there is taken from
' Debian instead (tesseract41.dll: libtesseract.so.5, leptonica-1.80.0.dll: liblept.so.5).
' SetDllImportResolver asks the resolver about every library that the assembly's DllImports name
' and points Mono's dllmap at the file behind each handle it returns.
Imports System.IO
Imports System.Reflection

Namespace Global.System.Runtime.InteropServices

    Public Delegate Function DllImportResolver(nombre As String, ensamblado As Assembly, ruta As DllImportSearchPath?) As IntPtr

    Public NotInheritable Class NativeLibrary
        Private Shared ReadOnly _debian As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"tesseract41.dll", "libtesseract.so.5"}, {"leptonica-1.80.0.dll", "liblept.so.5"}}
        Private Shared ReadOnly _archivos As New Dictionary(Of IntPtr, String)
        Private Shared ReadOnly _conResolutor As New HashSet(Of Assembly)

        <DllImport("libdl.so.2")>
        Private Shared Function dlopen(archivo As String, modo As Integer) As IntPtr
        End Function

        <DllImport("__Internal")>
        Private Shared Sub mono_dllmap_insert(imagen As IntPtr, dll As String, func As String, tdll As String, tfunc As String)
        End Sub

        Public Shared Function Load(ruta As String) As IntPtr
            Dim archivo As String = ruta
            If Not File.Exists(ruta) AndAlso _debian.ContainsKey(Path.GetFileName(ruta)) Then archivo = _debian(Path.GetFileName(ruta))
            ' RTLD_NOW Or RTLD_GLOBAL
            Dim h As IntPtr = dlopen(archivo, &H102)
            If h = IntPtr.Zero Then Throw New DllNotFoundException(ruta)
            SyncLock _archivos
                _archivos(h) = archivo
            End SyncLock
            Return h
        End Function

        Public Shared Sub SetDllImportResolver(ensamblado As Assembly, resolutor As DllImportResolver)
            SyncLock _conResolutor
                If Not _conResolutor.Add(ensamblado) Then Throw New InvalidOperationException("El ensamblado ya tiene un resolutor")
            End SyncLock
            Dim tipos As Type()
            Try
                tipos = ensamblado.GetTypes()
            Catch ex As ReflectionTypeLoadException
                tipos = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
            End Try
            Dim vistos As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each t In tipos
                Dim metodos As MethodInfo() = {}
                Try
                    metodos = t.GetMethods(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
                Catch ex As Exception When TypeOf ex Is TypeLoadException OrElse TypeOf ex Is FileNotFoundException
                    ' Un tipo que no se puede cargar entero no aporta DllImports.
                End Try
                For Each m In metodos
                    Dim a = m.GetCustomAttribute(Of DllImportAttribute)()
                    If a Is Nothing OrElse Not vistos.Add(a.Value) Then Continue For
                    Dim h As IntPtr = resolutor(a.Value, ensamblado, Nothing)
                    If h <> IntPtr.Zero AndAlso _archivos.ContainsKey(h) Then mono_dllmap_insert(IntPtr.Zero, a.Value, Nothing, _archivos(h), Nothing)
                Next
            Next
        End Sub
    End Class
End Namespace
