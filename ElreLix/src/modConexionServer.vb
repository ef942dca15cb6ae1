' Connects to the MySQL server whose address, user, password and port come from the first row of
' the local control table. conectar loads those values once, builds _cadenaBase and opens the
' shared conexionServidor. The other server calls open a short-lived connection from a
' per-database cached string and dispose of it when done. reiniciarConfiguracion empties the
' config and the cache so the next call reloads everything; it runs after load failures and after
' app statements that touch "control". The overloads without a database name go to the local
' database through modConexionApp.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Image
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Data
Imports System.Collections.Concurrent
Module modConexionServer

    Public conexionServidor As New MySqlConnection
    Public SERVIDORSERVIDOR As String
    Public USUARIOSERVIDOR As String
    Public CONTRASEÑASERVIDOR As String
    Public PUERTODB As String
    Public bdComunServer As String
    Public bdEmpresaServer As String

    ''' <summary>
    ''' Counts failed loads in a row; at 3 the program ends. A good open sets it back to 0.
    ''' </summary>
    Private intentosConexion As Integer = 0
    Private _configuracionCargada As Boolean = False
    Private _cadenaBase As String = ""
    ''' <summary>
    ''' Maps each database name to its full connection string, ignoring case; the empty name stands
    ''' for no Database key.
    ''' </summary>
    Private ReadOnly _cadenasPorBase As New ConcurrentDictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _bloqueoConfiguracion As New Object()

    Public Sub reiniciarConfiguracion()
        SyncLock _bloqueoConfiguracion
            _configuracionCargada = False
            _cadenaBase = ""
            _cadenasPorBase.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Nothing and "" share the entry "", whose string is _cadenaBase unchanged; for another name
    ''' the builder adds Database, so "x" gives the base string plus "database=x".
    ''' </summary>
    Private Function cadenaConexion(ByVal baseDatos As String) As String
        Return _cadenasPorBase.GetOrAdd(
            If(baseDatos Is Nothing, "", baseDatos),
            Function(bd As String)
                Dim builder As New MySqlConnectionStringBuilder(_cadenaBase, False)
                If bd <> "" Then builder.Database = bd
                Return builder.ConnectionString
            End Function
        )
    End Function

    Public Sub conectar()
        If Not _configuracionCargada Then
            Try
                Dim datosControl As DataRow = modConexionApp.consultar("SELECT * FROM control").Rows(0)
                SERVIDORSERVIDOR = datosControl("servidor").ToString().Trim
                USUARIOSERVIDOR = datosControl("usuarioservidor").ToString().Trim
                ' Logins named "asesoria_org" are changed to "asesoria" before anything is built
                ' from them.
                If USUARIOSERVIDOR = "asesoria_org" Then
                    USUARIOSERVIDOR = "asesoria"
                End If
                CONTRASEÑASERVIDOR = datosControl("contrasenaservidor").ToString().Trim
                PUERTODB = datosControl("puertoservidor").ToString().Trim
                ' The common database name is taken from the login: user "asesoria" gives
                ' "asesoria_god_comun".
                bdComunServer = USUARIOSERVIDOR & "_god_comun"
            Catch ex As System.Exception
                MsgBox("1-" & ex.Message)
                ' After the user edits the connection in the dialog, conectar calls itself; the
                ' third straight failure ends the program.
                frmEditarConexion.ShowDialog()
                reiniciarConfiguracion()
                intentosConexion += 1
                If intentosConexion < 3 Then
                    conectar()
                Else
                    End
                End If
                Exit Sub
            End Try

            SyncLock _bloqueoConfiguracion
                _cadenasPorBase.Clear()
                ' The builder writes "Password=..." with whatever quoting the value needs, so a
                ' password holding ";" stays one key.
                Dim clave As New MySqlConnectionStringBuilder With {.Password = CONTRASEÑASERVIDOR}
                _cadenaBase = "Server=" & SERVIDORSERVIDOR & "; Uid=" & USUARIOSERVIDOR & "; " & clave.ConnectionString _
                    & "; Port=" & PUERTODB & "; old guids=true; Charset=utf8mb4; Connection Timeout=120;"
                _configuracionCargada = True
            End SyncLock
        End If

        ' Background workers also come here once the configuration is reset: one thread at a time
        ' opens the shared connection.
        SyncLock conexionServidor
            Try
                If conexionServidor.State = ConnectionState.Open Then conexionServidor.Close()
                conexionServidor.ConnectionString = _cadenaBase
                conexionServidor.Open()
                intentosConexion = 0
            Catch ex As Exception
                MsgBox("2-" & ex.Message)
                frmEditarConexion.ShowDialog()
                reiniciarConfiguracion()
                intentosConexion += 1
                If intentosConexion < 3 Then
                    conectar()
                Else
                    End
                End If
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Opens a new connection for each call. Nested SyncLock on one object from the same thread
    ''' does not block, so conectar's inner lock goes through here.
    ''' </summary>
    Private Function abrirConexion(ByVal baseDatos As String) As MySqlConnection
        If Not _configuracionCargada Then
            SyncLock conexionServidor
                conectar()
                ' The shared connection is used only to load and test the settings, so it is
                ' closed again.
                If conexionServidor.State = ConnectionState.Open Then conexionServidor.Close()
            End SyncLock
        End If

        Dim conexionLocal As New MySqlConnection(cadenaConexion(baseDatos))
        Try
            conexionLocal.Open()
            Return conexionLocal
        Catch ex As MySqlException
            conexionLocal.Dispose()
            reiniciarConfiguracion()
            SyncLock conexionServidor
                conectar()
                If conexionServidor.State = ConnectionState.Open Then conexionServidor.Close()
            End SyncLock

            Dim conexionReintento As New MySqlConnection(cadenaConexion(baseDatos))
            conexionReintento.Open()
            Return conexionReintento
        End Try
    End Function

    Public Function consultar(ByVal sql As String, ByVal baseDatos As String) As DataTable
        Dim dtTabla As DataTable
        Using conexionLocal As MySqlConnection = abrirConexion(baseDatos)
            Using comando As New MySqlCommand(sql, conexionLocal)
                ' A query may run for 60 seconds before the command times out.
                comando.CommandTimeout = 60
                Using adaptador As New MySqlDataAdapter(comando)
                    Dim ds As New DataSet
                    adaptador.Fill(ds)
                    dtTabla = ds.Tables(0)
                End Using
            End Using
        End Using
        Return dtTabla
    End Function

    Public Sub execSql(ByVal sql As String, ByVal baseDatos As String)
        Using conexionLocal As MySqlConnection = abrirConexion(baseDatos)
            Using comando As New MySqlCommand(sql, conexionLocal)
                comando.ExecuteNonQuery()
            End Using
        End Using
        ' Any statement naming "ivas" clears the cached data, so the next reads see the changed
        ' rows.
        If sql.IndexOf("ivas", StringComparison.OrdinalIgnoreCase) >= 0 Then
            vaciarCacheDatos()
        End If
    End Sub

    ' One argument names the app database (base_app), two the server.
    Public Function consultar(ByVal sql As String) As DataTable
        Return modConexionApp.consultar(sql)
    End Function

    Public Sub execSql(ByVal sql As String)
        modConexionApp.execSql(sql)
    End Sub

    Public Sub actualizarImagen(ByVal imagen As Image, ByVal tabla As String, ByVal columna As String, ByVal id As Integer, ByVal baseDatos As String)
        Using conexionLocal As MySqlConnection = abrirConexion(baseDatos)
            Try
                Using m As New MemoryStream()
                    imagen.Save(m, imagen.RawFormat)
                    Dim byteImage As Byte() = m.ToArray()

                    Using cmd As New MySqlCommand("UPDATE " & tabla & " SET " & columna & "=@imagen WHERE id=" & id & "", conexionLocal)
                        cmd.Parameters.AddWithValue("@imagen", byteImage)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            Catch ex As System.Exception
                MsgBox("Error al guardar la imagen: " & ex.Message)
                Throw
            End Try
        End Using
    End Sub

    Friend Sub actualizarLogoEmpresa(ByVal rutaLocal As String, ByVal nombreFichero As String)
    End Sub

    Private Sub conectarAntigua()
        bdComunServer = "alnotia_comun"
        Dim ServidorGestor, PassGestor, UserGestor, PuertoGestor As String
        If PERMISO_CONEXION_REMOTA Then
            ServidorGestor = "dbmanager.example"
            UserGestor = "usuario_gestor"
            PassGestor = "<DB_PASSWORD>"
            PuertoGestor = 5506
            Try
                IDLICENCIA = modConexionApp.consultar("SELECT * FROM control").Rows(0).Item("idlicencia")
                If IDLICENCIA = 0 Then
                    frmLicencia.ShowDialog()
                End If
                If IDLICENCIA = 0 Then
                    End
                    Exit Sub
                End If
            Catch ex As System.Exception

            End Try

        End If
        ' This block comes after the remote one, so if both flags are set the local settings
        ' replace the remote ones.
        If PERMISO_CONEXION_LOCAL Then
            ServidorGestor = "localhost"
            UserGestor = "root"
            PassGestor = ""
            PuertoGestor = 3306
        End If
        Try
            If conexionServidor.State = 1 Then
                conexionServidor.Close()
            End If
            conexionServidor.ConnectionString = "Server=" & ServidorGestor & "; Uid=" & UserGestor & "; " & vbNewLine &
                 "                    Pwd=" & PassGestor & "; Port=" & PuertoGestor & "; old guids=true"
            conexionServidor.Open()
        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Aviso")
            End
        End Try
    End Sub
End Module
