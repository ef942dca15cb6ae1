Module modExcel

    ''' <summary>
    ''' Arranca Excel para los listados y las importaciones
    ''' </summary>
    ''' <returns>La aplicación Excel</returns>
    Friend Function CrearExcel() As Microsoft.Office.Interop.Excel.Application
        Return CreateObject("Excel.Application")
    End Function

End Module
