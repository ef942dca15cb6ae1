' Brings an OLE DB database up to the schema the application expects, creating the file when it is
' absent and then adding each table and column whose creation succeeds, while a progress form
' advances. actualizaBaseApp drives the whole run through the module-level connection, which it
' opens before calling any helper. The table and column helpers swallow every exception, so an
' object that already exists is silently skipped and the run can be repeated. consultarRegistros
' and exeSql do not catch, so their errors reach the caller.
Imports System.Data.OleDb
Imports System.Data.Common
Module modBaseApp
    ''' <summary>
    ''' Shared by every helper and opened by actualizaBaseApp; it stays open after that method
    ''' returns, and relacionarTablas needs it open.
    ''' </summary>
    Dim conexion As New OleDbConnection

    Public Sub actualizaBaseApp(cadenaConexion As String)

        frmProgreso.Show()
        ' Five matches the five progreso calls made below, one per finished stage.
        frmProgreso.pbProceso.Maximum = 5
        Dim valorProgreso As Integer = 0

        Dim tabla As String = ""

        ' If the database file already exists, creation fails inside crearBd and the error is
        ' ignored, so the open below works on the existing file.
        crearBd(cadenaConexion)
        ' The connection string cannot be changed while the connection is open, so any earlier
        ' session is closed first.
        If (conexion.State = ConnectionState.Open) Then
            conexion.Close()
        End If

        conexion.ConnectionString = cadenaConexion
        conexion.Open()
        valorProgreso += 1
        frmProgreso.progreso(valorProgreso)

        tabla = "control"
        actualizartablas(tabla)
        ' The attribute text "nn, pk" becomes " NOT NULL PRIMARY KEY" in actualizarCampos. A
        ' column that already exists makes the ALTER fail quietly, leaving it untouched.
        actualizarCampos(tabla, "id", "autonumerico", "nn, pk")
        actualizarCampos(tabla, "version", "texto", "")
        actualizarCampos(tabla, "instalacion", "fecha", "")
        actualizarCampos(tabla, "numInstalacion", "numero", "")
        actualizarCampos(tabla, "idempresa", "numero", "")
        actualizarCampos(tabla, "idusuario", "numero", "")
        actualizarCampos(tabla, "claveusuario", "texto", "")
        actualizarCampos(tabla, "idlicencia", "numero", "df=0")
        actualizarCampos(tabla, "conexion", "texto", "")
        actualizarCampos(tabla, "antelacionnotificaciones", "numero", "df=3")
        actualizarCampos(tabla, "servidor", "texto", "")
        actualizarCampos(tabla, "usuarioservidor", "texto", "")
        actualizarCampos(tabla, "contrasenaservidor", "texto", "")
        actualizarCampos(tabla, "puertoservidor", "numero", "df=0")
        actualizarCampos(tabla, "webservice", "texto", "")
        actualizarCampos(tabla, "almacenamiento_archivos", "texto", "")
        actualizarCampos(tabla, "situacionplaning_hpd", "texto", "df=Todas")
        actualizarCampos(tabla, "opcionespdf", "texto", "")
        actualizarCampos(tabla, "ejercicio", "numero", "df=4")
        actualizarCampos(tabla, "cambioSeparadorMiles", "sino", "")
        actualizarCampos(tabla, "numInstalacion", "numero", "")

        Dim registro As DataRow
        ' This guarantees the single control row that the Rows(0) read below depends on. The
        ' inserted date text follows the current culture's short date format.
        If consultarRegistros("SELECT * FROM control").Rows.Count = 0 Then
            exeSql("INSERT INTO control (version, instalacion) VALUES ('1.00', '" & Date.Now.ToShortDateString & "')")
        End If

        registro = consultarRegistros("SELECT * FROM control").Rows(0)
        ' The IsDBNull test runs first, and AndAlso stops there, because comparing a DBNull value
        ' with a string would throw. The UPDATE has no WHERE clause, so it rewrites every control
        ' row.
        If Not IsDBNull(registro("webservice")) AndAlso (registro("webservice") = "https://servidor-antiguo-uno.example" Or registro("webservice") = "https://servidor-antiguo-dos.example" Or registro("webservice") = "https://servicio-anterior.example") Then
            exeSql("UPDATE control SET webservice='https://servicio-actual.example'")
        End If

        valorProgreso += 1
        frmProgreso.progreso(valorProgreso)

        tabla = "rutas_externas"
        actualizartablas(tabla)
        actualizarCampos(tabla, "id", "autonumerico", "nn, pk")
        actualizarCampos(tabla, "año", "numero", "")
        actualizarCampos(tabla, "rutabd", "texto", "")
        valorProgreso += 1
        frmProgreso.progreso(valorProgreso)

        tabla = "config_empresa"
        actualizartablas(tabla)
        ' Here id is a plain integer rather than a Counter, so rows must be given their id
        ' explicitly.
        actualizarCampos(tabla, "id", "numero", "nn")
        actualizarCampos(tabla, "serie", "texto", "")

        valorProgreso += 1
        frmProgreso.progreso(valorProgreso)

        If consultarRegistros("SELECT * FROM control").Rows.Count = 0 Then
            exeSql("INSERT INTO control (version, instalacion) VALUES ('1.00', '" & Date.Now.ToShortDateString & "')")
        End If

        valorProgreso += 1
        frmProgreso.progreso(valorProgreso)

        frmProgreso.Close()

    End Sub

    Private Sub crearBd(cadenaConexion As String)
        Try
            ' ADOX is created late-bound through COM. Any failure, including a file that already
            ' exists, is discarded.
            Dim catalog = CreateObject("ADOX.Catalog")
            catalog.Create(cadenaConexion)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub actualizartablas(nombreTabla As String)
        Dim comand As OleDbCommand

        Try
            ' If the table already exists this statement throws, and the empty catch turns that
            ' into a no-op.
            comand = New OleDbCommand("CREATE TABLE " & nombreTabla & "", conexion)
            comand.ExecuteNonQuery()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub actualizarCampos(tabla As String, columna As String, tipo As String, atributos As String)
        Dim atributosCad As String = ""
        Dim v As String()
        Dim comand As OleDbCommand

        ' Empty attribute text yields one empty element, which matches no case and adds nothing.
        ' For example "df=3" splits into {"df","3"} and appends " DEFAULT 3". The value after "="
        ' is appended exactly as written.
        v = atributos.Split(",")
        For i As Integer = 0 To v.Length - 1
            Dim w = Trim(v(i)).Split("=")
            Select Case w(0)
                Case "nn"
                    atributosCad &= " NOT NULL"
                Case "pk"
                    atributosCad &= " PRIMARY KEY"
                Case "df"
                    atributosCad &= " DEFAULT " & w(1)
            End Select
        Next

        Try
            ' Each tipo keyword maps to a Jet column type. An unrecognised tipo matches no case,
            ' so no command runs.
            Select Case tipo
                Case "autonumerico"
                    comand = New OleDbCommand("ALTER TABLE " & tabla & " ADD COLUMN " & columna & " Counter" & atributosCad, conexion)
                    comand.ExecuteNonQuery()
                Case "numero"
                    comand = New OleDbCommand("ALTER TABLE " & tabla & " ADD COLUMN " & columna & " integer" & atributosCad, conexion)
                    comand.ExecuteNonQuery()
                Case "decimal"
                    comand = New OleDbCommand("ALTER TABLE " & tabla & " ADD COLUMN " & columna & " single" & atributosCad, conexion)
                    comand.ExecuteNonQuery()
                Case "texto"
                    comand = New OleDbCommand("ALTER TABLE " & tabla & " ADD COLUMN " & columna & " varchar (255)" & atributosCad, conexion)
                    comand.ExecuteNonQuery()
                Case "memo"
                    comand = New OleDbCommand("ALTER TABLE " & tabla & " ADD COLUMN " & columna & " text" & atributosCad, conexion)
                    comand.ExecuteNonQuery()
                Case "fecha"
                    comand = New OleDbCommand("ALTER TABLE " & tabla & " ADD COLUMN " & columna & " DATE" & atributosCad, conexion)
                    comand.ExecuteNonQuery()
                Case "hora"
                    comand = New OleDbCommand("ALTER TABLE " & tabla & " ADD COLUMN " & columna & " time" & atributosCad, conexion)
                    comand.ExecuteNonQuery()
                Case "sino"
                    comand = New OleDbCommand("ALTER TABLE " & tabla & " ADD COLUMN " & columna & " YesNo" & atributosCad, conexion)
                    comand.ExecuteNonQuery()

            End Select

        Catch ex As Exception
        End Try

    End Sub

    Public Sub relacionarTablas(tablaForanea As String, campoForaneo As String, tablaReferencia As String, campoReferencia As String, nombreRelacion As String)
        Dim comand As OleDbCommand

        Try
            ' The cascades mean that deleting or re-keying a referenced row also deletes or
            ' updates the matching foreign rows. A constraint whose addition fails, for example
            ' because its name is already used, is ignored.
            comand = New OleDbCommand("ALTER TABLE " & tablaForanea & " ADD CONSTRAINT " & nombreRelacion & " FOREIGN KEY (" & campoForaneo & ") REFERENCES " & tablaReferencia & "(" & campoReferencia & ") ON DELETE CASCADE ON UPDATE CASCADE", conexion)
            comand.ExecuteNonQuery()
        Catch ex As Exception
        End Try


    End Sub

    Private Function consultarRegistros(sql As String) As DataTable
        Dim adaptador As New OleDbDataAdapter
        Dim dataSet As New DataSet
        Dim dataTable As DataTable

        ' The adapter uses the shared connection, which is already open, and the method returns
        ' only the first result table.
        adaptador = New OleDbDataAdapter(sql, conexion)
        adaptador.Fill(dataSet)
        dataTable = dataSet.Tables(0)

        Return dataTable
    End Function

    Private Sub exeSql(sql As String)
        Dim comand As OleDbCommand

        ' Unlike the DDL helpers, this lets any SQL error propagate to the caller.
        comand = New OleDbCommand(sql, conexion)
        comand.ExecuteNonQuery()
    End Sub

    Private Sub cargarTablas(fichero As String)
        ' The path is the application's folder plus the given file name. Load throws if that file
        ' is missing or is not valid XML.
        Dim rutaXml As String = My.Application.Info.DirectoryPath & "\" + fichero
        Dim cargar As Xml.XmlDocument = New Xml.XmlDocument()
        cargar.Load(rutaXml)
    End Sub
End Module
