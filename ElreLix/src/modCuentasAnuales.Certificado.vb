Imports System.ComponentModel

Partial Module modCuentasAnuales
    ''' <summary>
    ''' Escribe el certificado de aprobación de las cuentas en la carpeta rutaCertificado, cerrando
    ''' antes en Word el que hubiera abierto de una generación anterior.
    ''' </summary>
    Private Sub generarCertificado(rwEmpresa As DataRow, rutaCertificado As String, ejercicio As Integer, fechaJunta As Date, bgwLegalizacion As BackgroundWorker)
        Dim ruta As String = IO.Path.Combine(rutaCertificado, "CERTIFICADO_" & ejercicio & ".rtf")
        CerrarDocumentoSiAbierto(ruta)
        certificadoAprobacionCuentas(rwEmpresa, ejercicio, fechaJunta.ToShortDateString, ruta)
    End Sub
End Module
