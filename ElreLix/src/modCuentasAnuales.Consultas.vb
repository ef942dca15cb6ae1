' Builds and runs two ledger queries and provides a helper that closes a document open in Word.
' Each query function splits a comma-separated list of account codes into a prefix filter on
' cont_subcuentas.subcuenta. It sends the SQL to consultar against bdEmpresaServer and returns a
' DataTable with ejer_0 (the previous year) and ejer_1 (the given year). The balance query
' excludes entries with origin 'Cierre', and the profit-and-loss query also excludes
' 'Regularizacion'. The Word helper uses Office Interop on an already running Word instance.
Imports Microsoft.Office.Interop

Partial Module modCuentasAnuales

    ''' <summary>
    ''' Codes are grouped by their exact length, so "10,100,2801" gives LEFT(...,2) IN ('10') OR
    ''' LEFT(...,3) IN ('100') OR LEFT(...,4) IN ('2801'). Codes of any other length match no Case
    ''' and are dropped. Spaces around commas count as characters, so " 100" lands in the
    ''' 4-character group.
    ''' </summary>
    Private Function sqlSituacion(cuentas As String, ejercicio As Integer) As DataTable
        ' Con esta función se obtiene el sql para el balance de situación

        ' creamos un array con las cuentas
        Dim carray() As String = cuentas.Split(",")

        ' creamos las strings
        Dim sqlcuentas2 As String,
            sqlcuentas3 As String,
            sqlcuentas4 As String,
            sqlcuentas As String

        ' recorremos el array
        For n As Integer = 0 To carray.Length - 1
            Select Case carray(n).Length
                Case 2 ' cuentas de 2 caracteres
                    ' Nothing marks the first code of this length and opens the IN list; every
                    ' later code is appended after a comma.
                    If sqlcuentas2 Is Nothing Then
                        sqlcuentas2 = "LEFT(cont_subcuentas.subcuenta,2) IN ("
                    Else
                        sqlcuentas2 = sqlcuentas2 & ","
                    End If
                    sqlcuentas2 = sqlcuentas2 & "'" & carray(n) & "'"
                Case 3 ' cuentas de 3 caracteres
                    If sqlcuentas3 Is Nothing Then
                        sqlcuentas3 = "LEFT(cont_subcuentas.subcuenta,3) IN ("
                    Else
                        sqlcuentas3 = sqlcuentas3 & ","
                    End If
                    sqlcuentas3 = sqlcuentas3 & "'" & carray(n) & "'"
                Case 4 ' cuentas de 4 caracteres
                    If sqlcuentas4 Is Nothing Then
                        sqlcuentas4 = sqlcuentas4 & "LEFT(cont_subcuentas.subcuenta,4) IN ("
                    Else
                        sqlcuentas4 = sqlcuentas4 & ","
                    End If
                    sqlcuentas4 = sqlcuentas4 & "'" & carray(n) & "'"
            End Select
        Next

        ' cerramos parentesis
        If sqlcuentas2 <> "" Then
            sqlcuentas2 = sqlcuentas2 & ")"
            sqlcuentas = sqlcuentas & sqlcuentas2
        End If
        If sqlcuentas3 <> "" Then
            sqlcuentas3 = sqlcuentas3 & ")"
            If sqlcuentas <> "" Then
                sqlcuentas = sqlcuentas & " OR "
            End If
            sqlcuentas = sqlcuentas & sqlcuentas3
        End If
        If sqlcuentas4 <> "" Then
            sqlcuentas4 = sqlcuentas4 & ")"
            If sqlcuentas <> "" Then
                sqlcuentas = sqlcuentas & " OR "
            End If
            sqlcuentas = sqlcuentas & sqlcuentas4
        End If

        ' The parentheses keep the OR groups together under the date and origin conditions that
        ' precede them.
        sqlcuentas = " AND (" & sqlcuentas & ")"

        Dim sql As String

        ' The WHERE range covers exactly the two years that are summed; for ejercicio 2023 it runs
        ' from '2022-01-01' to '2023-12-31', and each amount goes into ejer_0 or ejer_1 by the
        ' year of its entry.
        sql = "SELECT " & vbCrLf &
        "  SUM(CASE WHEN YEAR(cont_asientos.fecha)=" & ejercicio - 1 & " THEN cont_apuntes.importe ELSE 0 END) AS ejer_0," & vbCrLf &
        "  SUM(CASE WHEN YEAR(cont_asientos.fecha)=" & ejercicio & " THEN cont_apuntes.importe ELSE 0 END) AS ejer_1" & vbCrLf &
        "FROM cont_subcuentas" & vbCrLf &
        "JOIN cont_apuntes   ON cont_subcuentas.id = cont_apuntes.idsubcuenta" & vbCrLf &
        "JOIN cont_asientos  ON cont_apuntes.idasiento = cont_asientos.id" & vbCrLf &
        "JOIN cont_cuentas   ON SUBSTRING(cont_subcuentas.subcuenta,1,3) = cont_cuentas.cuenta" & vbCrLf &
        "WHERE cont_asientos.fecha BETWEEN '" & ejercicio - 1 & "-01-01' AND '" & ejercicio & "-12-31'" & vbCrLf &
        "  AND cont_asientos.origen <> 'Cierre'" & vbCrLf &
        "  " & sqlcuentas & " " & vbCrLf &
        "ORDER BY cont_cuentas.cuenta"

        Return consultar(sql, bdEmpresaServer)

    End Function

    Private Function sqlPyg(cuentas As String, ejercicio As Integer) As DataTable
        ' Con esta función se obtiene el sql para el balance de pérdidas y ganancias

        ' creamos un array con las cuentas
        Dim carray() As String = cuentas.Split(",")

        ' creamos las strings
        Dim sqlcuentas As String

        ' recorremos el array
        For n As Integer = 0 To carray.Length - 1
            ' Here every code becomes a LIKE prefix whatever its length, so "60,70" gives
            ' subcuenta Like '60%' OR subcuenta Like '70%'.
            If n > 0 Then sqlcuentas = sqlcuentas & " OR "
            sqlcuentas = sqlcuentas & "cont_subcuentas.subcuenta Like '" & carray(n) & "%'"
        Next

        Dim sql As String

        ' Uses the same two-year split as sqlSituacion, but also leaves out entries whose origin
        ' is 'Regularizacion'.
        sql = "SELECT " &
        " SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio - 1 &
        " Then cont_apuntes.importe Else 0 End) ejer_0, " &
        "SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio &
        " Then cont_apuntes.importe Else 0 End) ejer_1 " &
        "FROM cont_subcuentas " &
        "JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta" &
        " JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id" &
        " JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta" &
        " WHERE cont_asientos.fecha Between '" & ejercicio - 1 &
        "-01-01' And '" & ejercicio & "-12-31'" &
        " And cont_asientos.origen<>'Cierre'" &
        " AND cont_asientos.origen<>'Regularizacion' And (" & sqlcuentas & ") ORDER BY cont_cuentas.cuenta"

        Return consultar(sql, bdEmpresaServer)

    End Function

    ''' <summary>
    ''' Looks for a document in the running Word instance whose full path equals rutaArchivo,
    ''' ignoring case, and closes it without saving. It does nothing when Word isn't running or the
    ''' file isn't open.
    ''' </summary>
    Private Sub CerrarDocumentoSiAbierto(ByVal rutaArchivo As String)
        ' Any error while enumerating or closing documents is swallowed by the outer Catch.
        Try
            ' Obtener la instancia activa de Word existente
            Dim aplicacionWord As Word.Application = Nothing

            ' If the active Word object can't be obtained, the error is ignored and aplicacionWord
            ' stays Nothing.
            Try
                aplicacionWord = CType(ObtenerObjetoActivo("Word.Application"), Word.Application)
            Catch ex As Exception
            End Try

            If aplicacionWord IsNot Nothing Then
                For Each documento As Word.Document In aplicacionWord.Documents
                    If String.Equals(documento.FullName, rutaArchivo, StringComparison.OrdinalIgnoreCase) Then
                        documento.Close(SaveChanges:=False)
                        ' Stops at the first match, so at most one document is closed.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub


End Module
