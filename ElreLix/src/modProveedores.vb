''' <summary>
''' Upserts one supplier–product price row on the bdEmpresaServer database: it first looks up a row
''' by supplier and product, then either inserts a new row or updates the matched row by its id,
''' stamping sincronizado with the current time either way.
''' </summary>
Module modProveedores

    Friend Sub guardarProducto(ByVal idproveedor As Integer, ByVal idproducto As Integer, ByVal precio As Double, ByVal dto As Double)

        'Guarda el producto en la tabla gast_proveedores_productos, o lo actualiza si ya existe
        Dim dt As DataTable = modConexionServer.consultar("SELECT * FROM gast_proveedores_productos " &
                                                       "WHERE idproveedor=" & idproveedor & " and idproducto='" & idproducto & "'", bdEmpresaServer)

        ' No match means insert; when several rows match, only the first returned row is updated.
        If dt.Rows.Count = 0 Then
            ' Price and discount pass through formatoDecimalDb and are written as quoted text.
            modConexionServer.execSql("INSERT INTO gast_proveedores_productos " &
                                      "(idproveedor, idproducto, precio, dto, sincronizado) VALUES (" & idproveedor &
                                      ", " & idproducto & ", '" & modFunciones_comunes.formatoDecimalDb(precio) & "', '" &
                                       modFunciones_comunes.formatoDecimalDb(dto) & "', '" &
                                       modFunciones_comunes.formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
        Else
            ' Rewrites idproducto with the same value used in the lookup and leaves idproveedor
            ' untouched.
            modConexionServer.execSql("UPDATE gast_proveedores_productos SET idproducto= " &
                                      idproducto & ", precio='" & modFunciones_comunes.formatoDecimalDb(precio) & "', dto='" & modFunciones_comunes.formatoDecimalDb(dto) & "', sincronizado='" &
                                       modFunciones_comunes.formatoFechaHoraDb(Date.Now) & "' WHERE id=" & dt.Rows(0)("id") & " ", bdEmpresaServer)

        End If

    End Sub

End Module
