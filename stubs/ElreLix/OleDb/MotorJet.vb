' Stand-in for the Jet OLE DB engine (Microsoft.Jet.OLEDB.4.0) and ADOX.Catalog, which Mono lacks.
' Each database is a DataSet XML file at the connection string's Data Source. It runs the plain SQL
' that the program sends to base_app: CREATE TABLE, ALTER TABLE ADD COLUMN, SELECT * [WHERE]
' [ORDER BY], INSERT INTO, UPDATE and DELETE. Databases of other programs (.mdb) can't be read here,
' and Open says so.
Imports System.IO
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Unlike the System.Data.OleDb class, this one does not implement IDisposable, so it cannot go
    ''' in a Using block, and Close only changes State while the shared DataSet stays in abiertas.
    ''' </summary>
    Public Class OleDbConnection
        ' The file is read again on every Open; connections to the same file share what was read last.
        Private Shared ReadOnly abiertas As New Dictionary(Of String, DataSet)
        Public Property ConnectionString As String = ""
        Public Property State As ConnectionState = ConnectionState.Closed
        Friend Ruta As String

        Friend ReadOnly Property Base As DataSet
            Get
                SyncLock abiertas
                    Return abiertas(Ruta)
                End SyncLock
            End Get
        End Property

        Friend Shared Function rutaDe(cadena As String) As String
            Dim m = Regex.Match(cadena, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
            Return Path.GetFullPath(m.Groups(1).Value.Trim.Replace("\"c, Path.DirectorySeparatorChar))
        End Function

        Public Sub Open()
            Ruta = rutaDe(ConnectionString)
            If Not File.Exists(Ruta) Then Throw New IOException("No se encuentra el archivo '" & Ruta & "'.")
            Dim ds As New DataSet
            Try
                ds.ReadXml(Ruta, XmlReadMode.ReadSchema)
            Catch ex As Exception
                Throw New NotSupportedException("El motor Jet no está disponible: no se puede leer la base de datos '" & Ruta & "'.", ex)
            End Try
            SyncLock abiertas
                abiertas(Ruta) = ds
            End SyncLock
            State = ConnectionState.Open
        End Sub

        Public Sub Close()
            State = ConnectionState.Closed
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly sql As String, conexion As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(sql As String, conexion As OleDbConnection)
            Me.sql = sql : Me.conexion = conexion
        End Sub

        Public Function ExecuteNonQuery() As Integer
            ' CREATE TABLE and ALTER TABLE return 0 here, while the real ExecuteNonQuery returns
            ' -1 for statements other than INSERT, UPDATE and DELETE; INSERT always gives 1, and
            ' UPDATE or DELETE give the number of rows the WHERE matched.
            Return MotorJet.ejecutar(MotorJet.enlazar(sql, Parameters), conexion, Nothing)
        End Function
    End Class

    ' Jet's parameters are positional: each ? takes the next value added, whatever its name.
    Public Class OleDbParameterCollection
        Inherits List(Of Object)

        ''' <summary>
        ''' As with positional ? markers in OleDb, the name is ignored, but unlike the real method
        ''' this returns no OleDbParameter, so a caller cannot set a type or size afterwards.
        ''' </summary>
        Public Sub AddWithValue(nombre As String, valor As Object)
            Add(valor)
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly sql As String, conexion As OleDbConnection

        ''' <summary>
        ''' This constructor leaves sql and conexion empty, and there is no SelectCommand to set as
        ''' on the real adapter, so a later Fill throws InvalidOperationException from ejecutar.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(sql As String, conexion As OleDbConnection)
            Me.sql = sql : Me.conexion = conexion
        End Sub

        Public Function Fill(ds As DataSet) As Integer
            Dim resultado As New DataTable("Table")
            MotorJet.ejecutar(sql, conexion, resultado)
            ' A new table named Table is always added, so if ds already holds one, Tables.Add
            ' throws DuplicateNameException, whereas the real DbDataAdapter.Fill loads the rows
            ' into the existing table.
            ds.Tables.Add(resultado)
            Return resultado.Rows.Count
        End Function
    End Class

    Friend NotInheritable Class MotorJet
        Private Const NOMBRE As String = "\[?([\w]+)\]?"

        ' Runs one statement. A SELECT fills resultado; any other statement saves the file.
        Friend Shared Function ejecutar(sql As String, cn As OleDbConnection, resultado As DataTable) As Integer
            If cn Is Nothing OrElse cn.State <> ConnectionState.Open Then Throw New InvalidOperationException("La conexión no está abierta.")
            Dim ds = cn.Base, m As Match
            SyncLock ds
                m = Regex.Match(sql, "^\s*SELECT\s+\*\s+FROM\s+" & NOMBRE & "(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If m.Success AndAlso resultado IsNot Nothing Then
                    Dim t = tabla(ds, m.Groups(1).Value), resto = m.Groups(2).Value, orden = ""
                    Dim p = buscar(resto, "\bORDER\s+BY\b")
                    If p.Success Then orden = resto.Substring(p.Index + p.Length).Trim : resto = resto.Substring(0, p.Index)
                    For Each c As DataColumn In t.Columns
                        resultado.Columns.Add(c.ColumnName, c.DataType)
                    Next
                    ' The WHERE and ORDER BY text goes to DataTable.Select, so conditions follow
                    ' DataColumn expression syntax rather than Jet SQL, and a condition that Jet
                    ' accepts but Select does not throws here.
                    For Each r In t.Select(filtro(resto), orden.Replace("[", "").Replace("]", ""))
                        resultado.Rows.Add(r.ItemArray)
                    Next
                    Return resultado.Rows.Count
                End If
                If resultado IsNot Nothing Then Throw New NotSupportedException("Consulta no admitida por el motor Jet sustituto: " & sql)

                m = Regex.Match(sql, "^\s*CREATE\s+TABLE\s+" & NOMBRE & "\s*$", RegexOptions.IgnoreCase)
                If m.Success Then
                    If ds.Tables.Contains(m.Groups(1).Value) Then Throw New InvalidOperationException("La tabla " & m.Groups(1).Value & " ya existe.")
                    ds.Tables.Add(m.Groups(1).Value)
                    Return guardar(ds, cn.Ruta, 0)
                End If

                m = Regex.Match(sql, "^\s*ALTER\s+TABLE\s+" & NOMBRE & "\s+ADD\s+COLUMN\s+" & NOMBRE & "\s+(\w+)(?:\s*\(\s*(\d+)\s*\))?(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If m.Success Then
                    Dim t = tabla(ds, m.Groups(1).Value), atributos = m.Groups(5).Value
                    If t.Columns.Contains(m.Groups(2).Value) Then Throw New InvalidOperationException("El campo " & m.Groups(2).Value & " ya existe.")
                    Dim tipos As New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase) From {
                        {"counter", GetType(Integer)}, {"integer", GetType(Integer)}, {"single", GetType(Single)}, {"varchar", GetType(String)},
                        {"text", GetType(String)}, {"date", GetType(Date)}, {"time", GetType(Date)}, {"yesno", GetType(Boolean)}}
                    If Not tipos.ContainsKey(m.Groups(3).Value) Then Throw New NotSupportedException("Tipo de campo no admitido: " & m.Groups(3).Value)
                    Dim c = t.Columns.Add(m.Groups(2).Value, tipos(m.Groups(3).Value))
                    If m.Groups(4).Success Then c.MaxLength = CInt(m.Groups(4).Value)
                    If m.Groups(3).Value.ToLower = "counter" Then c.AutoIncrement = True : c.AutoIncrementSeed = 1
                    If c.DataType Is GetType(Boolean) Then c.DefaultValue = False
                    If c.DataType Is GetType(Date) Then c.DateTimeMode = DataSetDateTime.Unspecified
                    Dim d = Regex.Match(atributos, "\bDEFAULT\s+('(?:[^']|'')*'|\S+)", RegexOptions.IgnoreCase)
                    If d.Success Then c.DefaultValue = valor(d.Groups(1).Value, c)
                    If Regex.IsMatch(atributos, "\bNOT\s+NULL\b", RegexOptions.IgnoreCase) Then c.AllowDBNull = False
                    If Regex.IsMatch(atributos, "\bPRIMARY\s+KEY\b", RegexOptions.IgnoreCase) Then t.PrimaryKey = {c}
                    Return guardar(ds, cn.Ruta, 0)
                End If

                m = Regex.Match(sql, "^\s*INSERT\s+INTO\s+" & NOMBRE & "\s*\(([^)]*)\)\s*VALUES\s*\((.*)\)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If m.Success Then
                    Dim t = tabla(ds, m.Groups(1).Value), r = t.NewRow
                    Dim campos = partir(m.Groups(2).Value), valores = partir(m.Groups(3).Value)
                    If campos.Count <> valores.Count Then Throw New InvalidOperationException("El número de valores no coincide con el de campos.")
                    For i = 0 To campos.Count - 1
                        Dim c = t.Columns(campos(i).Trim("[]".ToCharArray))
                        If c Is Nothing Then Throw New InvalidOperationException("No existe el campo " & campos(i))
                        r(c) = valor(valores(i), c)
                    Next
                    t.Rows.Add(r)
                    Return guardar(ds, cn.Ruta, 1)
                End If

                m = Regex.Match(sql, "^\s*(UPDATE\s+" & NOMBRE & "\s+SET\s|DELETE\s+FROM\s+" & NOMBRE & ")(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If m.Success Then
                    Dim t = tabla(ds, m.Groups(2).Value & m.Groups(3).Value), resto = m.Groups(4).Value, asignaciones = ""
                    Dim w = buscar(resto, "\bWHERE\b")
                    If w.Success Then asignaciones = resto.Substring(0, w.Index) Else asignaciones = resto
                    Dim filas = t.Select(filtro(resto))
                    For Each r In filas
                        If m.Groups(3).Success Then
                            r.Delete()
                        Else
                            For Each a In partir(asignaciones)
                                Dim par = a.Split({"="c}, 2)
                                Dim c = t.Columns(par(0).Trim.Trim("[]".ToCharArray))
                                If c Is Nothing Then Throw New InvalidOperationException("No existe el campo " & par(0))
                                r(c) = valor(par(1), c)
                            Next
                        End If
                    Next
                    Return guardar(ds, cn.Ruta, filas.Length)
                End If
            End SyncLock
            Throw New NotSupportedException("Sentencia no admitida por el motor Jet sustituto: " & sql)
        End Function

        ' Puts each value, as a literal of the engine, in place of the ? outside quoted literals.
        Friend Shared Function enlazar(sql As String, valores As List(Of Object)) As String
            If valores.Count = 0 Then Return sql
            Dim i = 0
            Return Regex.Replace(sql, "'(?:[^']|'')*'|\?",
                Function(m)
                    If m.Value <> "?" Then Return m.Value
                    Dim v = valores(i) : i += 1
                    If v Is Nothing OrElse IsDBNull(v) Then Return "Null"
                    If TypeOf v Is Date Then Return "#" & CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "#"
                    If TypeOf v Is String Then Return "'" & CStr(v).Replace("'", "''") & "'"
                    Return Convert.ToString(v, CultureInfo.InvariantCulture)
                End Function)
        End Function

        Private Shared Function tabla(ds As DataSet, nombre As String) As DataTable
            If Not ds.Tables.Contains(nombre) Then Throw New InvalidOperationException("No existe la tabla " & nombre)
            Return ds.Tables(nombre)
        End Function

        Private Shared Function guardar(ds As DataSet, ruta As String, filas As Integer) As Integer
            ds.AcceptChanges()
            ds.WriteXml(ruta, XmlWriteMode.WriteSchema)
            Return filas
        End Function

        ' The first match of patron that is not inside a quoted literal.
        Private Shared Function buscar(texto As String, patron As String) As Match
            Dim m = Regex.Match(texto, patron, RegexOptions.IgnoreCase)
            While m.Success AndAlso texto.Substring(0, m.Index).Split("'"c).Length Mod 2 = 0
                m = m.NextMatch
            End While
            Return m
        End Function

        ' The WHERE condition of "... WHERE cond" as a DataTable filter, or "" when there is none.
        Private Shared Function filtro(resto As String) As String
            Dim w = buscar(resto, "\bWHERE\b")
            Return If(w.Success, resto.Substring(w.Index + w.Length).Trim, "")
        End Function

        ' Splits on commas outside quoted literals.
        Private Shared Function partir(texto As String) As List(Of String)
            Dim partes As New List(Of String), inicio = 0, comillas = False
            For i = 0 To texto.Length - 1
                If texto(i) = "'"c Then comillas = Not comillas
                If texto(i) = ","c AndAlso Not comillas Then partes.Add(texto.Substring(inicio, i - inicio).Trim) : inicio = i + 1
            Next
            partes.Add(texto.Substring(inicio).Trim)
            Return partes
        End Function

        ' A literal ('text', #date#, number, True/False, Null) converted to the column's type.
        Private Shared Function valor(literal As String, c As DataColumn) As Object
            Dim v = literal.Trim
            If v.Equals("Null", StringComparison.OrdinalIgnoreCase) Then Return DBNull.Value
            Dim citado = v.Length >= 2 AndAlso v.StartsWith("'") AndAlso v.EndsWith("'")
            If citado Then v = v.Substring(1, v.Length - 2).Replace("''", "'")
            If c.DataType Is GetType(String) Then Return v
            If c.DataType Is GetType(Date) Then Return If(v.StartsWith("#"), Date.Parse(v.Trim("#"c), CultureInfo.InvariantCulture), CDate(v))
            If c.DataType Is GetType(Boolean) Then Return CBool(v)
            Return Convert.ChangeType(Double.Parse(v, NumberStyles.Float, CultureInfo.InvariantCulture), c.DataType)
        End Function
    End Class

End Namespace

Namespace Global.ADOX

    ' Creates an empty database file for the Jet stand-in. Like ADOX, it fails when the file exists.
    <Runtime.InteropServices.ProgId("ADOX.Catalog")>
    Public Class Catalog
        Public Sub Create(cadenaConexion As String)
            Dim ruta = Global.System.Data.OleDb.OleDbConnection.rutaDe(cadenaConexion)
            If File.Exists(ruta) Then Throw New IOException("La base de datos '" & ruta & "' ya existe.")
            Call New DataSet("base").WriteXml(ruta, XmlWriteMode.WriteSchema)
        End Sub
    End Class

End Namespace
