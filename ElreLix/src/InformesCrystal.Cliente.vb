' Report objects record parameter values and copied data tables as numbered operation rows in one
' DataSet owned by the top-level report, and subreport objects write into that same DataSet.
' Export or PrintToPrinter adds a single job row with the current culture, writes the whole
' DataSet with its schema to a temporary XML file, and passes the file path to ClienteInformes.
' ClienteInformes starts ElreLix.Informes.exe on first use and reuses one named pipe for every
' later job. Operations keep accumulating across sends until Close discards them.
Imports System.Globalization
Imports System.IO
Imports System.IO.Pipes
Imports System.Text

''' <summary>
''' Cliente de ElreLix.Informes.exe. Los informes del programa heredan de ReportDocument, que
''' recoge parámetros y datos y los manda como trabajo al programa de informes, que los genera.
''' </summary>
Namespace InformesCrystal

    ''' <summary>
    ''' The member name, obtained through ToString, is what goes into the job's formato column.
    ''' </summary>
    Public Enum ExportFormatType
        PortableDocFormat
    End Enum

    Public Enum ExportDestinationType
        DiskFile
    End Enum

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Class PdfRtfWordFormatOptions
    End Class

    ''' <summary>
    ''' Export casts DestinationOptions to DiskFileDestinationOptions, so it must hold one before
    ''' Export is called, or reading DiskFileName fails.
    ''' </summary>
    Public Class ExportOptions
        Public Property DestinationOptions As Object
        Public Property FormatOptions As Object
        Public Property ExportFormatType As ExportFormatType
        Public Property ExportDestinationType As ExportDestinationType
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String
    End Class

    ''' <summary>Los subinformes de un informe, por nombre o por posición ("#n" en el trabajo).</summary>
    Public Class Subinformes
        Private ReadOnly informe As ReportDocument

        Friend Sub New(informe As ReportDocument)
            Me.informe = informe
        End Sub

        ''' <summary>
        ''' Each access builds a new, stateless ReportDocument, so nothing set on one returned
        ''' object is seen through another, except what it records in the main report.
        ''' </summary>
        Default Public ReadOnly Property Item(nombre As String) As ReportDocument
            Get
                Return New ReportDocument(informe, nombre)
            End Get
        End Property

        Default Public ReadOnly Property Item(indice As Integer) As ReportDocument
            Get
                ' The index is prefixed with "#" in invariant digits, so index 2 becomes "#2" and
                ' can be told apart from a subreport name.
                Return New ReportDocument(informe, "#" & indice.ToString(CultureInfo.InvariantCulture))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Un informe: su plantilla (.rpt en la carpeta Reports de ElreLix.Informes.exe) y las
    ''' operaciones que se le aplican, en orden. Un subinforme anota las suyas en el informe principal.
    ''' </summary>
    Public Class ReportDocument
        Private ReadOnly informe As String
        ''' <summary>
        ''' For a main report this refers to the report itself, and for a subreport it refers to the
        ''' top-level report, which holds all recorded state.
        ''' </summary>
        Private ReadOnly principal As ReportDocument
        ''' <summary>
        ''' An empty string marks operations that belong to the main report rather than to a
        ''' subreport.
        ''' </summary>
        Private ReadOnly subinforme As String = ""
        Private trabajo As DataSet
        ''' <summary>
        ''' This counts SetDataSource calls. Every table from one call shares the call's number: a
        ''' DataSet with 3 tables followed by a single DataTable gives three rows with grupo 1 and
        ''' one row with grupo 2.
        ''' </summary>
        Private grupos As Integer

        Public ReadOnly Property ExportOptions As New ExportOptions
        Public ReadOnly Property PrintOptions As New PrintOptions

        Public Sub New(informe As String)
            Me.informe = informe
            principal = Me
        End Sub

        Friend Sub New(principal As ReportDocument, subinforme As String)
            ' Taking principal.principal makes a subreport of a subreport still record into the
            ' top-level report. Its own informe field stays Nothing and is never sent.
            Me.principal = principal.principal
            Me.subinforme = subinforme
        End Sub

        Public ReadOnly Property Subreports As Subinformes
            Get
                Return New Subinformes(Me)
            End Get
        End Property

        Public Sub SetParameterValue(nombre As String, valor As Object)
            Dim tipoValor As String = Nothing
            Dim texto As String = Serializar(valor, tipoValor)
            ' Parameter rows carry grupo 0, which no data group uses because grupos is incremented
            ' before its first table is recorded.
            principal.Anotar("parametro", subinforme, nombre, tipoValor, texto, 0, Nothing, Nothing, Nothing)
        End Sub

        Public Sub SetParameterValue(nombre As String, valor As Object, subinforme As String)
            Subreports(subinforme).SetParameterValue(nombre, valor)
        End Sub

        Public Sub SetDataSource(tabla As DataTable)
            principal.grupos += 1
            principal.AnotarTabla(subinforme, "datatable", tabla, "")
        End Sub

        Public Sub SetDataSource(conjunto As DataSet)
            principal.grupos += 1
            ' A DataSet with no tables still consumes a group number but records no rows.
            For Each tabla As DataTable In conjunto.Tables
                principal.AnotarTabla(subinforme, "dataset", tabla, conjunto.DataSetName)
            Next
        End Sub

        Public Sub Export()
            Dim destino As DiskFileDestinationOptions = ExportOptions.DestinationOptions
            ' Exporting always sends 1 copy, no collation and pages 0 to 0.
            principal.Enviar("exportar", Nothing, 1, False, 0, 0, ExportOptions.ExportFormatType.ToString(), destino.DiskFileName)
        End Sub

        Public Sub PrintToPrinter(copias As Integer, intercalar As Boolean, paginaInicio As Integer, paginaFin As Integer)
            principal.Enviar("imprimir", PrintOptions.PrinterName, copias, intercalar, paginaInicio, paginaFin, Nothing, Nothing)
        End Sub

        Public Sub Close()
            ' After Close, the next operation creates a fresh DataSet whose orden numbering starts
            ' again at 0. The pipe connection is left open.
            trabajo = Nothing
            grupos = 0
        End Sub

        Private Function Operaciones() As DataTable
            If trabajo Is Nothing Then
                trabajo = New DataSet("trabajo")
                Dim t = trabajo.Tables.Add("__trabajo")
                For Each c In {"informe", "accion", "impresora", "copias", "intercalar", "paginaInicio", "paginaFin", "formato", "ruta", "cultura", "separadorDecimal", "separadorMiles"}
                    ' intercalar is Boolean, copias and both pagina columns are Integer, and every
                    ' other column is String.
                    t.Columns.Add(c, If(c = "intercalar", GetType(Boolean), If(c = "copias" OrElse c.StartsWith("pagina"), GetType(Integer), GetType(String))))
                Next
                Dim o = trabajo.Tables.Add("__operaciones")
                For Each c In {"orden", "tipo", "subinforme", "nombre", "tipoValor", "valor", "grupo", "tabla", "nombreTabla", "nombreDataSet"}
                    o.Columns.Add(c, If(c = "orden" OrElse c = "grupo", GetType(Integer), GetType(String)))
                Next
            End If
            Return trabajo.Tables("__operaciones")
        End Function

        Private Sub Anotar(tipo As String, subinforme As String, nombre As String, tipoValor As String, valor As String, grupo As Integer, tabla As String, nombreTabla As String, nombreDataSet As String)
            Dim o = Operaciones()
            ' The values are positional and must follow the column order above. orden is the row
            ' count before the insert, so rows are numbered 0, 1, 2 in call order.
            o.Rows.Add(o.Rows.Count, tipo, subinforme, nombre, tipoValor, valor, grupo, tabla, nombreTabla, nombreDataSet)
        End Sub

        Private Sub AnotarTabla(subinforme As String, tipoValor As String, tabla As DataTable, nombreDataSet As String)
            ' The copy isolates the job from later changes to the caller's table, and Tables.Add
            ' on the next line needs a table that belongs to no other DataSet. With 3 earlier
            ' operations, the copy is named "__datos3", and the original name is kept in
            ' nombreTabla.
            Dim copia As DataTable = tabla.Copy()
            copia.TableName = "__datos" & Operaciones().Rows.Count
            trabajo.Tables.Add(copia)
            Anotar("datos", subinforme, Nothing, tipoValor, Nothing, grupos, copia.TableName, tabla.TableName, nombreDataSet)
        End Sub

        Private Sub Enviar(accion As String, impresora As String, copias As Integer, intercalar As Boolean, paginaInicio As Integer, paginaFin As Integer, formato As String, ruta As String)
            ' This creates the DataSet when nothing was recorded yet, so a job with no parameters
            ' or data can still be sent.
            Operaciones()
            Dim cultura = CultureInfo.CurrentCulture
            Dim t = trabajo.Tables("__trabajo")
            ' Only one job row is kept, while the operations stay in place, so exporting and then
            ' printing sends the same operations twice.
            t.Rows.Clear()
            t.Rows.Add(informe, accion, impresora, copias, intercalar, paginaInicio, paginaFin, formato, ruta, cultura.Name,
                       cultura.NumberFormat.NumberDecimalSeparator, cultura.NumberFormat.NumberGroupSeparator)
            Dim carpeta = Path.Combine(Path.GetTempPath(), "ElreLix.Informes")
            Directory.CreateDirectory(carpeta)
            ' A new GUID per job keeps concurrent jobs from writing to the same file.
            Dim rutaTrabajo = Path.Combine(carpeta, Guid.NewGuid().ToString("N") & ".xml")
            ' Writing the schema preserves the Integer and Boolean column types and the table
            ' names when the file is read back.
            trabajo.WriteXml(rutaTrabajo, XmlWriteMode.WriteSchema)
            Try
                ClienteInformes.Ejecutar(rutaTrabajo)
            Finally
                ' Ejecutar returns only after the reply arrives, so the file is removed once the
                ' server is done or the call has failed.
                File.Delete(rutaTrabajo)
            End Try
        End Sub

        ' Pone el valor como texto, con el nombre de tipo que entiende ElreLix.Informes.exe.
        Private Shared Function Serializar(valor As Object, ByRef tipo As String) As String
            Dim cI = CultureInfo.InvariantCulture
            If valor Is Nothing OrElse TypeOf valor Is DBNull Then tipo = "null" : Return ""
            ' An enum value reports the TypeCode of its underlying integer type, so it is sent as
            ' a number.
            Select Case Type.GetTypeCode(valor.GetType())
                Case TypeCode.Boolean : tipo = "boolean" : Return If(CBool(valor), "true", "false")
                ' The "o" round-trip format keeps the full precision and the DateTimeKind.
                Case TypeCode.DateTime : tipo = "datetime" : Return CDate(valor).ToString("o", cI)
                Case TypeCode.Decimal : tipo = "decimal" : Return CDec(valor).ToString(cI)
                ' The "R" format keeps enough digits for the value to parse back to the same
                ' Double.
                Case TypeCode.Double : tipo = "double" : Return CDbl(valor).ToString("R", cI)
                Case TypeCode.Single : tipo = "single" : Return CSng(valor).ToString("R", cI)
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32
                    tipo = "int32" : Return Convert.ToInt32(valor).ToString(cI)
                ' UInt32 goes to int64 because values such as 3000000000 exceed Int32.MaxValue.
                ' UInt64, Char, String and other types fall to the string case.
                Case TypeCode.UInt32, TypeCode.Int64 : tipo = "int64" : Return Convert.ToInt64(valor).ToString(cI)
                Case Else : tipo = "string" : Return Convert.ToString(valor, cI)
            End Select
        End Function
    End Class

    ''' <summary>
    ''' El canal con ElreLix.Informes.exe en modo servidor: se arranca con el primer trabajo, le
    ''' manda la ruta de cada uno y lee "OK" o "ERR " con el mensaje en Base64.
    ''' </summary>
    Public NotInheritable Class ClienteInformes
        ''' <summary>
        ''' The lock covers a whole write and its reply, so concurrent callers cannot read each
        ''' other's responses.
        ''' </summary>
        Private Shared ReadOnly cerrojo As New Object
        Private Shared canal As NamedPipeClientStream
        Private Shared lector As StreamReader
        Private Shared escritor As StreamWriter

        Friend Shared Sub Ejecutar(rutaTrabajo As String)
            Dim respuesta As String
            SyncLock cerrojo
                Try
                    ' The server's working folder is the folder of the first job that opens the
                    ' connection.
                    If canal Is Nothing Then Conectar(Path.GetDirectoryName(rutaTrabajo))
                    escritor.WriteLine(rutaTrabajo)
                    escritor.Flush()
                    respuesta = lector.ReadLine()
                    If respuesta Is Nothing Then Throw New IOException("ElreLix.Informes.exe ha cerrado el canal.")
                Catch
                    ' Any failure while connecting, writing or reading tears the connection down
                    ' and rethrows, so the next call starts a new server.
                    Finalizar()
                    Throw
                End Try
            End SyncLock
            ' An ERR reply leaves the connection open because the server still answered in
            ' protocol. Its message is UTF-8 text in Base64, which keeps it on one line.
            If respuesta.StartsWith("ERR ") Then Throw New Exception(Encoding.UTF8.GetString(Convert.FromBase64String(respuesta.Substring(4))))
        End Sub

        Private Shared Sub Conectar(carpetaTrabajos As String)
            Dim pid = Process.GetCurrentProcess().Id
            ' The process id plus a GUID gives each connection its own pipe name, and the id is
            ' also passed as an argument.
            Dim nombre = "ElreLix.Informes." & pid & "." & Guid.NewGuid().ToString("N")
            Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ElreLix.Informes.exe")
            ' Disposing the Process object only releases this side's handle, and the started
            ' program keeps running.
            Process.Start(New ProcessStartInfo(exe, "--servidor " & nombre & " " & pid) With {
                .UseShellExecute = False, .CreateNoWindow = True, .WorkingDirectory = carpetaTrabajos}).Dispose()
            canal = New NamedPipeClientStream(".", nombre, PipeDirection.InOut)
            ' This waits up to 30000 ms for the server to create the pipe. A timeout raises an
            ' exception that Ejecutar handles by resetting the connection.
            canal.Connect(30000)
            ' Passing False means no byte-order mark is written before the first path.
            Dim utf8 As New UTF8Encoding(False)
            ' leaveOpen is True on both the reader and the writer, so only canal.Dispose in
            ' Finalizar closes the pipe.
            lector = New StreamReader(canal, utf8, False, 4096, True)
            escritor = New StreamWriter(canal, utf8, 4096, True)
        End Sub

        ''' <summary>Cierra el canal; el servidor termina al verlo cerrado.</summary>
        Public Shared Sub Finalizar()
            SyncLock cerrojo
                ' Calling this with no connection open, or a second time, does nothing.
                If canal Is Nothing Then Return
                canal.Dispose()
                canal = Nothing
                lector = Nothing
                escritor = Nothing
            End SyncLock
        End Sub
    End Class

End Namespace
