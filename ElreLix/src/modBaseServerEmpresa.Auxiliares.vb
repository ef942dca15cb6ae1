' Creates and fills the company database on the MySQL server: it creates the database and its
' tables, applies schema statements gated by version, runs queries, escapes values, seeds tables
' from the common database or an XML file, and derives clients' municipality codes from their
' postal codes. A table is first created holding only an auto-increment id, so its other columns
' must come from later actualizarCampos statements. The gating relies on the module's ing_version
' and versionActual values, and most statements go to the company database through
' modConexionServer.
Partial Module modBaseServerEmpresa


    Private Sub crearBd(nombreBd As String)
        Dim sql As String
        Try
            ' The name is concatenated unquoted, and any failure is swallowed, so an existing
            ' database leaves the caller unaffected.
            sql = "CREATE DATABASE " & nombreBd & ""

            Dim comando As New MySql.Data.MySqlClient.MySqlCommand(sql, conexion)
            comando.ExecuteNonQuery()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub actualizartablas(nombreTabla As String)

        Dim sql As String
        nombreTabla = nombreTabla
        Try


            ' IF NOT EXISTS lets this run on every start; other columns are added separately.
            sql = "CREATE TABLE IF NOT EXISTS " + nombreTabla + " (id INT(6) NOT NULL AUTO_INCREMENT, PRIMARY KEY (id))"
            modConexionServer.execSql(sql, bdEmpresa)

        Catch ex As Exception
            ' Unlike crearBd and actualizarCampos, a failure here reaches the caller.
            Throw
        End Try
    End Sub

    Private Sub actualizarCampos(sql As String, version As Double)
        ' Runs when ing_version is set or the stored version is not newer than this change. For
        ' example, with versionActual 3.1, a change tagged 3.2 runs and one tagged 3.0 is skipped.
        If ing_version OrElse versionActual <= version Then
            Try


                ' Errors are ignored, so re-running a statement that was already applied does not
                ' stop the remaining updates.
                modConexionServer.execSql(sql, bdEmpresa)

            Catch ex As Exception

            End Try
        End If
    End Sub


    Private Function consultarRegistros(sql As String) As DataTable
        consultarRegistros = modConexionServer.consultar(sql, bdEmpresa)

    End Function

    Private Function escaparSql(valor As Object) As String
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(Convert.ToString(valor))
    End Function

    Private Sub cargarTablas(tabla As String)
        Dim dt As Data.DataTable
        ' Only "pgc2008" and the inspections' checklists load anything; any other name does nothing.
        Select Case tabla
            Case "extintor_conf_informeinspeccion"
                ' inspecciones.xml, beside the program: one informe per document, its partidas in order.
                Dim xml As New Xml.XmlDocument With {.XmlResolver = Nothing}
                xml.Load(My.Application.Info.DirectoryPath & "\inspecciones.xml")
                For Each informe As Xml.XmlElement In xml.GetElementsByTagName("informe")
                    modConexionServer.execSql("INSERT INTO extintor_conf_informeinspeccion (documento) VALUES (@p0)", modConexionServer.bdEmpresaServer, informe.GetAttribute("documento"))
                    ' The highest id is taken to be the informe just inserted, so its partidas
                    ' link to it.
                    Dim idInforme = modConexionServer.consultar("SELECT MAX(id) FROM extintor_conf_informeinspeccion", modConexionServer.bdEmpresaServer).Rows(0)(0)
                    ' Searching within informe gathers only that informe's partidas, in document
                    ' order.
                    For Each partida As Xml.XmlElement In informe.GetElementsByTagName("partida")
                        modConexionServer.execSql("INSERT INTO extintor_conf_informeinspeccionpartidas (idinforme, periodicidad, concepto) VALUES (@p0, @p1, @p2)", modConexionServer.bdEmpresaServer, idInforme, partida.GetAttribute("periodicidad"), partida.InnerText)
                    Next
                Next

            Case "pgc2008"

                ' Copies the common chart of accounts into cont_cuentas in id order, escaping each
                ' value.
                dt = modConexionServer.consultar("SELECT * FROM pgc2008 ORDER BY id", modConexionServer.bdComunServer)
                For i = 0 To dt.Rows.Count - 1

                    modConexionServer.execSql("INSERT INTO cont_cuentas (cuenta, grupo, subgrupo, descripcion, codigo) " &
                        "VALUES ('" & escaparSql(dt.Rows(i)("cuenta")) & "', '" & escaparSql(dt.Rows(i)("grupo")) & "', '" & escaparSql(dt.Rows(i)("subgrupo")) &
                        "', '" & escaparSql(dt.Rows(i)("descripcion")) & "', '" & escaparSql(dt.Rows(i)("codigo")) & "')", modConexionServer.bdEmpresaServer)

                Next


        End Select
    End Sub

    Private Sub actualizarCodigosMunicipiosCliente()

        ' Verificar si hay al menos 2 registros en ing_clientes
        If modConexionServer.consultar("SELECT COUNT(*) FROM ing_clientes", modBaseServerEmpresa.bdEmpresa).Rows(0)(0) <= 1 Then
            Exit Sub
        End If


        ' Both sides are forced to one collation so the postal code comparison works. MAX picks a
        ' single municipality when a postal code maps to several, for example 12 over 5.
        Dim dt As DataTable = modConexionServer.consultar("SELECT " & vbCrLf &
            "    ing_clientes.codigopostal, " & vbCrLf &
            "    MAX(cp.codMunicipio) AS codMunicipio " & vbCrLf &
            "FROM " & vbCrLf &
            "    ing_clientes " & vbCrLf &
            "JOIN " & vbCrLf &
            "    " & modConexionServer.USUARIOSERVIDOR & "_god_comun.codigospostales cp " & vbCrLf &
            "    ON ing_clientes.codigopostal COLLATE utf8mb4_unicode_ci = cp.codigo COLLATE utf8mb4_unicode_ci" & vbCrLf &
            "WHERE " & vbCrLf &
            "    cp.codMunicipio IS NOT NULL " & vbCrLf &
            "GROUP BY " & vbCrLf &
            "    ing_clientes.codigopostal" & vbCrLf, modBaseServerEmpresa.bdEmpresa)
        ' Iterar y actualizar directamente
        For i = 0 To dt.Rows.Count - 1

            ' One UPDATE sets every client sharing that postal code.
            modConexionServer.execSql("UPDATE ing_clientes SET codigoMunicipio='" & escaparSql(dt.Rows(i)("codMunicipio")) & "' WHERE codigopostal='" & escaparSql(dt.Rows(i)("codigopostal")) & "' ", modConexionServer.bdEmpresaServer)
        Next
    End Sub

End Module
