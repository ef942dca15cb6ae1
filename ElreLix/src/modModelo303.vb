''' <summary>
''' Hands model 303 electronic filing to the form's AEAT file generation.
''' </summary>
Friend Module modModelo303

    Friend Function presentacionTelematica(rutaFichero As String, frm As frmModelo303) As Boolean
        Return frm.GenerarFicheroAeat(rutaFichero)
    End Function

End Module
