''' <summary>
''' Guarda en memoria la tabla de tipos de IVA (ivas, base común) para no leerla en cada cálculo.
''' execSql la vacía cuando una sentencia toca los ivas.
''' </summary>
Module modCacheDatos
    Private tbIvas As DataTable

    ''' <summary>
    ''' Fila de ivas cuyo periodo desde-hasta incluye la fecha; Nothing si ninguno la incluye.
    ''' </summary>
    Friend Function filaIvaVigente(ByVal fecha As String) As DataRow
        If tbIvas Is Nothing Then tbIvas = modConexionServer.consultar("SELECT * FROM ivas ORDER BY desde", bdComunServer)
        Dim dia As Date = CDate(fecha)
        For Each fila As DataRow In tbIvas.Rows
            If CDate(fila("desde")) <= dia AndAlso CDate(fila("hasta")) >= dia Then Return fila
        Next
        Return Nothing
    End Function

    Friend Sub vaciarCacheDatos()
        tbIvas = Nothing
    End Sub
End Module
