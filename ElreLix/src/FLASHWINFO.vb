''' <summary>
''' Estructura que recibe FlashWindowEx de user32 (frmPrincipal).
''' </summary>
<Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential)>
Friend Structure FLASHWINFO
    Public cbSize As UInteger
    Public hwnd As IntPtr
    Public dwFlags As UInteger
    Public uCount As UInteger
    Public dwTimeout As UInteger
End Structure
