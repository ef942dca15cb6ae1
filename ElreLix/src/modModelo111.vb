Imports System.Data.OleDb
Module modModelo111
    ''' <summary>
    ''' Returns whatever the form's own file generation reports.
    ''' </summary>
    Friend Function presentacionTelematica(rutaFichero As String, frm As frmModelo111) As Boolean
        'función para generar el fichero para la presentación telemática
        Return frm.GenerarFicheroAeat(rutaFichero)
    End Function
End Module
