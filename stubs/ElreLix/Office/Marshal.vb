' Stand-in for Marshal's COM release calls (System.Runtime.InteropServices.Marshal): the Office
' objects here are the stand-ins of Microsoft.Office.Interop, not COM objects, so releasing one
' frees nothing and is not an error. Every other call goes on to the framework's Marshal.
Namespace Global.System.Runtime.InteropServices

    Public NotInheritable Class Marshal
        Private Shared ReadOnly marco As Type = GetType(Object).Assembly.GetType("System.Runtime.InteropServices.Marshal")

        Private Shared Function llamar(nombre As String, tipos As Type(), ParamArray args As Object()) As Object
            Try
                Return marco.GetMethod(nombre, tipos).Invoke(Nothing, args)
            Catch ex As Reflection.TargetInvocationException
                Throw ex.InnerException
            End Try
        End Function

        Private Shared Function esOffice(o As Object) As Boolean
            Return o IsNot Nothing AndAlso o.GetType().Namespace.StartsWith("Microsoft.Office.Interop.")
        End Function

        Public Shared Function ReleaseComObject(o As Object) As Integer
            ' Objects whose type sits in a Microsoft.Office.Interop namespace get 0 here without
            ' reaching the framework, whose Marshal throws ArgumentException for an object that is
            ' not a COM object.
            If esOffice(o) Then Return 0
            Return llamar("ReleaseComObject", {GetType(Object)}, o)
        End Function

        Public Shared Function FinalReleaseComObject(o As Object) As Integer
            If esOffice(o) Then Return 0
            Return llamar("FinalReleaseComObject", {GetType(Object)}, o)
        End Function

        Public Shared Function SizeOf([structure] As Object) As Integer
            Return llamar("SizeOf", {GetType(Object)}, [structure])
        End Function

        Public Shared Sub Copy(source As IntPtr, destination As Byte(), startIndex As Integer, length As Integer)
            llamar("Copy", {GetType(IntPtr), GetType(Byte()), GetType(Integer), GetType(Integer)}, source, destination, startIndex, length)
        End Sub

        Public Shared Function ReadByte(ptr As IntPtr, ofs As Integer) As Byte
            Return llamar("ReadByte", {GetType(IntPtr), GetType(Integer)}, ptr, ofs)
        End Function

        Public Shared Sub ThrowExceptionForHR(errorCode As Integer)
            llamar("ThrowExceptionForHR", {GetType(Integer)}, errorCode)
        End Sub
    End Class

End Namespace
