' Opens and queries the Jet database "base_app" in the application folder, through one shared
' OleDb connection that conexionBdApp must open before consultar or execSql run.
Imports System.Data
Imports System.Data.OleDb

Class modConexionApp
    Private Shared conexion As New OleDbConnection
    Public Shared Sub conexionBdApp()
        Dim connectionString As String =
                "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Application.Info.DirectoryPath & "\base_app;" _
                & "Jet OLEDB:Database Password=<APP_DB_PASSWORD>"

        Try

            ' State 1 is ConnectionState.Open, so an open connection is closed before it gets the
            ' new string.
            If conexion.State = 1 Then
                conexion.Close()
            End If

            conexion.ConnectionString = connectionString
            conexion.Open()

        Catch ex As System.Exception
            ' On any failure it calls actualizaBaseApp and retries once; a second failure goes to
            ' the caller.
            actualizaBaseApp(connectionString)
            conexion.ConnectionString = connectionString
            conexion.Open()
        End Try
    End Sub
    Public Shared Function consultar(ByVal sql As String) As DataTable
        ' Creamos un conjunto de datos.
        Dim da As OleDbDataAdapter
        ' Creamos el adaptadr.
        da = New OleDbDataAdapter(sql, conexion)
        Dim ds As New DataSet
        ' Lo llenamos.
        da.Fill(ds)
        Return ds.Tables(0)
    End Function
    ''' <summary>
    ''' OleDb binds "?" placeholders by position, so the values must come in the same order as the
    ''' marks in sql.
    ''' </summary>
    Public Shared Sub execSql(ByVal sql As String, ParamArray valores() As Object)
        Dim comando As OleDbCommand = New OleDbCommand(sql, conexion)
        For Each valor In valores
            comando.Parameters.AddWithValue("?", valor)
        Next
        comando.ExecuteNonQuery()
        ' Any statement naming "control" resets the server configuration, so the next server call
        ' reads the control table again.
        If sql.IndexOf("control", StringComparison.OrdinalIgnoreCase) >= 0 Then
            reiniciarConfiguracion()
        End If
    End Sub

End Class
