''' <summary>
''' Consultas con valores pasados como parámetros: @p0, @p1... en el orden de valores.
''' </summary>
Partial Module modConexionServer
    ''' <summary>
    ''' Fills a new table through a parameterized command; the Using blocks close the connection and
    ''' adapter before the table is returned.
    ''' </summary>
    Public Function consultar(ByVal sql As String, ByVal baseDatos As String, ByVal ParamArray valores() As Object) As DataTable
        Dim dtTabla As New DataTable
        Using conexionLocal As MySql.Data.MySqlClient.MySqlConnection = abrirConexion(baseDatos)
            Using adaptador As New MySql.Data.MySqlClient.MySqlDataAdapter(comandoParametros(sql, conexionLocal, valores))
                adaptador.Fill(dtTabla)
            End Using
        End Using
        Return dtTabla
    End Function

    Public Sub execSql(ByVal sql As String, ByVal baseDatos As String, ByVal ParamArray valores() As Object)
        Using conexionLocal As MySql.Data.MySqlClient.MySqlConnection = abrirConexion(baseDatos)
            comandoParametros(sql, conexionLocal, valores).ExecuteNonQuery()
        End Using
        ' The check runs on the SQL text in any letter case, so any statement containing "ivas"
        ' anywhere clears the data cache after it runs.
        If sql.IndexOf("ivas", StringComparison.OrdinalIgnoreCase) >= 0 Then
            vaciarCacheDatos()
        End If
    End Sub

    Private Function comandoParametros(sql As String, conexionLocal As MySql.Data.MySqlClient.MySqlConnection, valores() As Object) As MySql.Data.MySqlClient.MySqlCommand
        Dim comando As New MySql.Data.MySqlClient.MySqlCommand(sql, conexionLocal)
        ' Names follow position: values ("a", 5) become @p0 = "a" and @p1 = 5. With no values,
        ' nothing is added.
        For i = 0 To valores.Length - 1
            comando.Parameters.AddWithValue("@p" & i, valores(i))
        Next
        Return comando
    End Function
End Module
