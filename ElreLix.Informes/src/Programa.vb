Imports System.Collections.Generic
Imports System.Data
Imports System.Globalization
Imports System.IO
Imports System.IO.Pipes
Imports System.Text
Imports System.Threading
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

''' <summary>
''' Satélite de la generación de informes de ElreLix.
''' </summary>
''' <remarks>
''' Funciona en dos modos:
'''
''' * Línea de comandos: <c>ElreLix.Informes.exe {RutaDeTrabajo}</c>.
'''   En <c>RutaDeTrabajo</c> va el archivo que dicta qué informe se ha de generar y qué
'''   datos alimentarán los parámetros, subinformes y conjuntos de datos.
'''   Main lo ejecuta y termina, devolviendo un 0 si ha ido bien, un 1 si ha habido
'''   problemas y un 2 si los argumentos no son válidos; si ha fallado, deja un archivo de
'''   texto "{RutaDeTrabajo}.error" en la misma carpeta donde se describe el fallo.
'''
''' * Servidor: <c>ElreLix.Informes.exe --servidor {NombreCanal} {PidPadre}</c>.
'''   Permanece a la espera de que la aplicación le mande rutas de trabajo a través de un
'''   canal de Windows con nombre. Por cada una devuelve una línea: "OK" si ha ido bien o
'''   "ERR " seguido de la descripción del problema en Base64. Sale cuando el cliente
'''   cierra el canal o cuando termina el proceso padre.
''' </remarks>
Module Programa

    Private ReadOnly CarpetaInformes As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reports")

    <STAThread>
    Public Function Main(args As String()) As Integer
        If args.Length >= 2 AndAlso args(0) = "--servidor" Then
            Dim pidPadre As Integer = 0
            ' A missing or unparsable process id stays 0, and then the parent is not watched.
            If args.Length >= 3 Then Integer.TryParse(args(2), pidPadre)
            Return ModoServidor(args(1), pidPadre)
        End If
        If args.Length = 1 Then
            Try
                EjecutarTrabajo(args(0))
                Return 0
            Catch ex As Exception
                Try
                    ' The error file sits next to the job file. If it can't be written, the
                    ' exit code is still 1.
                    File.WriteAllText(args(0) & ".error", DescribirError(ex), Encoding.UTF8)
                Catch
                End Try
                Return 1
            End Try
        End If
        ' Reached with no arguments, or with more than one that isn't the server form.
        Return 2
    End Function

    Private Function ModoServidor(nombreCanal As String, pidPadre As Integer) As Integer
        If pidPadre > 0 Then
            Dim vigilante As New Thread(
                Sub()
                    VigilarProcesoPadre(pidPadre)
                End Sub)
            ' A background thread, so it does not keep the process alive after the server loop
            ' returns.
            vigilante.IsBackground = True
            vigilante.Start()
        End If

        ' One instance and a single connection: once the client closes the pipe, ReadLine
        ' returns Nothing and the process ends.
        Using canal As New NamedPipeServerStream(nombreCanal, PipeDirection.InOut, 1, PipeTransmissionMode.Byte)
            canal.WaitForConnection()

            Dim utf8 As New UTF8Encoding(False)
            ' leaveOpen is True on the reader and the writer so that neither one closes the
            ' pipe the other is still using. The encoding has no BOM, so replies don't start
            ' with a byte-order mark.
            Using lector As New StreamReader(canal, utf8, False, 4096, True)
            Using escritor As New StreamWriter(canal, utf8, 4096, True)
                While True

                    Dim instruccion = lector.ReadLine()
                    If instruccion Is Nothing Then Exit While

                    Dim respuesta As String
                    Try
                        EjecutarTrabajo(instruccion)
                        respuesta = "OK"
                    Catch ex As Exception
                        ' Base64 keeps a message with line breaks on the single reply line the
                        ' client reads.
                        respuesta = "ERR " & Convert.ToBase64String(Encoding.UTF8.GetBytes(DescribirError(ex)))
                    End Try
                    escritor.WriteLine(respuesta)
                    ' Without a flush, the reply could stay in the buffer while the server
                    ' blocks on the next ReadLine.
                    escritor.Flush()
                End While
            End Using
            End Using
        End Using

        Return 0
    End Function

    ' Si el proceso padre termina sin cerrar el canal, el servidor se cierra igualmente
    ' en cuanto este acaba.
    Private Sub VigilarProcesoPadre(pid As Integer)
        Try
            Using p As Process = Process.GetProcessById(pid)
                ' Polled: under Mono, WaitForExit returns at once for a process that isn't a child.
                Do Until p.HasExited
                    Thread.Sleep(500)
                Loop
            End Using
        Catch
        End Try
        ' Also runs when the parent process is already gone and GetProcessById throws. It ends
        ' the process even while the main thread is blocked in WaitForConnection or ReadLine.
        Environment.Exit(0)
    End Sub

    Private Function DescribirError(ex As Exception) As String
        Dim sb As New StringBuilder(ex.Message)
        Dim ex2 As Exception = ex.InnerException
        Do While ex2 IsNot Nothing
            ' For example, "A -> B -> C" for an exception with two nested causes.
            sb.Append(" -> ").Append(ex2.Message)
            ex2 = ex2.InnerException
        Loop
        Return sb.ToString()
    End Function

#Region "Tramitación de los trabajos"

    Friend Sub EjecutarTrabajo(rutaTrabajo As String)
        Dim ds As New DataSet()
        ' ReadSchema takes the column types from the schema in the file, which makes values
        ' such as "grupo" arrive typed.
        ds.ReadXml(rutaTrabajo, XmlReadMode.ReadSchema)

        ' Only the first row of "__trabajo" is read; a job with no rows fails here.
        Dim trabajo = ds.Tables("__trabajo").Rows(0)
        ' In server mode every job runs on the same thread, so a job without a culture keeps
        ' the one the previous job set.
        AplicarCultura(trabajo)

        Dim nombreInforme As String = Texto(trabajo("informe"))
        ' The report is looked up in the Reports folder next to the executable, not in the
        ' working directory. An absolute name makes Path.Combine ignore that folder.
        Dim rutaInforme As String = Path.Combine(CarpetaInformes, nombreInforme)
        If Not File.Exists(rutaInforme) Then
            Throw New FileNotFoundException("No se encuentra el informe " & nombreInforme &
                " en " & CarpetaInformes, rutaInforme)
        End If

        ' El ReportDocument retiene recursos no administrados, así que se libera al acabar.
        Using informe As New ReportDocument()
            informe.Load(rutaInforme)
            AplicarOperaciones(informe, ds)

            Select Case Texto(trabajo("accion"))
                Case "imprimir"
                    Dim impresora As String = Texto(trabajo("impresora"))
                    If impresora <> "" Then informe.PrintOptions.PrinterName = impresora
                    informe.PrintToPrinter(Entero(trabajo("copias"), 1),
                        Booleano(trabajo("intercalar")),
                        Entero(trabajo("paginaInicio"), 0),
                        Entero(trabajo("paginaFin"), 0))
                Case "exportar"
                    ' Case-insensitive, so "portabledocformat" matches PortableDocFormat. An
                    ' unknown name throws and fails the job.
                    Dim formato As ExportFormatType = CType([Enum].Parse(GetType(ExportFormatType),
                        Texto(trabajo("formato")), True), ExportFormatType)
                    Dim rutaArchivo As String = Texto(trabajo("ruta"))
                    Dim carpeta As String = Path.GetDirectoryName(rutaArchivo)
                    ' A bare file name has no folder part and is written relative to the
                    ' current directory.
                    If Not String.IsNullOrEmpty(carpeta) Then Directory.CreateDirectory(carpeta)
                    informe.ExportToDisk(formato, rutaArchivo)
                Case Else
                    Throw New InvalidOperationException("Acción de informe desconocida: " & Texto(trabajo("accion")))
            End Select

            informe.Close()
        End Using
    End Sub

    ' Aplica al hilo actual la cultura indicada en el trabajo, con sus separadores numéricos.
    Private Sub AplicarCultura(trabajo As DataRow)
        Try
            ' The separator columns must exist whenever "cultura" does: reading a missing
            ' column throws, and the catch then skips the whole culture.
            If Not trabajo.Table.Columns.Contains("cultura") Then Return

            Dim codigo As String = Texto(trabajo("cultura"))
            If codigo = "" Then Return

            Dim cultura As CultureInfo = CType(New CultureInfo(codigo).Clone(), CultureInfo)
            Dim separadorDecimal As String = Texto(trabajo("separadorDecimal"))
            Dim separadorMiles As String = Texto(trabajo("separadorMiles"))
            If separadorDecimal <> "" Then cultura.NumberFormat.NumberDecimalSeparator = separadorDecimal
            If separadorMiles <> "" Then cultura.NumberFormat.NumberGroupSeparator = separadorMiles

            Thread.CurrentThread.CurrentCulture = cultura
            Thread.CurrentThread.CurrentUICulture = cultura
        Catch
        End Try
    End Sub

    Private Sub AplicarOperaciones(informe As ReportDocument, ds As DataSet)
        Dim operaciones As DataTable = ds.Tables("__operaciones")
        If operaciones Is Nothing Then Return

        ' Sorting by "orden" is what makes rows of one group adjacent. It also fixes whether a
        ' parameter is set before or after the data it follows.
        Dim filas As DataRow() = operaciones.Select("", "orden ASC")
        Dim i As Integer = 0
        While i < filas.Length
            Dim fila As DataRow = filas(i)
            Dim subinforme As String = Texto(fila("subinforme"))

            If Texto(fila("tipo")) = "parametro" Then
                Dim nombre As String = Texto(fila("nombre"))
                Dim valor As Object = Deserializar(Texto(fila("tipoValor")), Texto(fila("valor")))

                If subinforme = "" Then
                    If nombre.StartsWith("#", StringComparison.Ordinal) Then
                        ' "#2" sets the parameter at position 2 instead of by name.
                        Dim indice As Integer = Integer.Parse(nombre.Substring(1), CultureInfo.InvariantCulture)
                        informe.SetParameterValue(indice, AdaptarValor(DefinicionParametro(informe, indice), valor))
                    Else
                        informe.SetParameterValue(nombre, AdaptarValor(DefinicionParametro(informe, nombre), valor))
                    End If
                Else
                    Dim nombreSub As String = NombreSubinforme(informe, subinforme)
                    ' Si no se encuentra la definición en el subinforme, el valor se pasa sin adaptar.
                    Dim definicion As ParameterFieldDefinition = Nothing
                    Try
                        definicion = informe.Subreports(nombreSub).DataDefinition.ParameterFields(nombre)
                    Catch
                    End Try
                    informe.SetParameterValue(nombre, AdaptarValor(definicion, valor), nombreSub)
                End If
                i += 1
            Else
                ' Las filas de datos consecutivas de un mismo grupo alimentan un mismo informe
                ' o subinforme.
                Dim grupo As Integer = CInt(fila("grupo"))
                Dim tablas As New List(Of DataRow)()
                ' Only consecutive "datos" rows with the same group number are gathered, so
                ' two runs of one group split by another row feed the target twice. The target
                ' and the "dataset" choice come from the first row of the run.
                Do While i < filas.Length AndAlso
                        Texto(filas(i)("tipo")) = "datos" AndAlso CInt(filas(i)("grupo")) = grupo
                    tablas.Add(filas(i))
                    i += 1
                Loop

                Dim destino As ReportDocument = informe
                If subinforme <> "" Then destino = informe.Subreports(NombreSubinforme(informe, subinforme))

                If Texto(tablas(0)("tipoValor")) = "dataset" Then
                    ' Todas las tablas del grupo van juntas en un mismo DataSet.
                    Dim nombreConjunto As String = Texto(tablas(0)("nombreDataSet"))
                    ' "NewDataSet" is the name a DataSet gets when none is given.
                    Dim conjunto As New DataSet(If(nombreConjunto = "", "NewDataSet", nombreConjunto))
                    For Each tabla In tablas
                        conjunto.Tables.Add(ExtraerTabla(ds, tabla))
                    Next
                    destino.SetDataSource(conjunto)
                Else
                    destino.SetDataSource(ExtraerTabla(ds, tablas(0)))
                End If
            End If
        End While
    End Sub

    ' La definición de un parámetro del informe, o Nothing si Crystal no la encuentra.
    Private Function DefinicionParametro(informe As ReportDocument, nombre As String) As ParameterFieldDefinition
        Try
            Return informe.DataDefinition.ParameterFields(nombre)
        Catch
            Return Nothing
        End Try
    End Function

    Private Function DefinicionParametro(informe As ReportDocument, indice As Integer) As ParameterFieldDefinition
        Try
            Return informe.DataDefinition.ParameterFields(indice)
        Catch
            Return Nothing
        End Try
    End Function

    ' Adapta el valor al tipo que espera el parámetro de Crystal. Sin definición, o si la
    ' conversión falla, se devuelve el valor tal cual.
    Private Function AdaptarValor(definicion As ParameterFieldDefinition, valor As Object) As Object
        If definicion Is Nothing Then Return valor

        Try
            Dim veladoYNulo As Boolean = (valor Is Nothing OrElse TypeOf valor Is DBNull OrElse
                TypeOf valor Is String AndAlso String.IsNullOrWhiteSpace(CStr(valor)))
            Select Case definicion.ParameterValueKind

                Case ParameterValueKind.NumberParameter, ParameterValueKind.CurrencyParameter
                    ' A missing or blank number becomes 0.
                    If veladoYNulo Then Return 0.0
                    If TypeOf valor Is Boolean Then Return If(CBool(valor), 1.0, 0.0)
                    If TypeOf valor Is String Then
                        ' Un número puede venir con el símbolo del euro o del porcentaje.
                        Dim textoNumero As String = CStr(valor).Replace("€", "").Replace("%", "").Trim
                        Dim resultado As Double
                        ' Primero en la cultura en curso.
                        If Double.TryParse(textoNumero, NumberStyles.Any, CultureInfo.CurrentCulture, resultado) Then Return resultado
                        ' En la cultura invariable.
                        If Double.TryParse(textoNumero, NumberStyles.Any, CultureInfo.InvariantCulture, resultado) Then Return resultado
                        Return 0.0
                    End If
                    ' Other numeric types such as Decimal or Int32 are widened to Double.
                    Return Convert.ToDouble(valor, CultureInfo.CurrentCulture)

                Case ParameterValueKind.StringParameter
                    ' Whitespace-only text is kept as it is, unlike with the other types.
                    If valor Is Nothing OrElse TypeOf valor Is DBNull Then Return ""
                    If TypeOf valor Is String Then Return valor
                    Return Convert.ToString(valor, CultureInfo.CurrentCulture)

                Case ParameterValueKind.BooleanParameter
                    If veladoYNulo Then Return False
                    If TypeOf valor Is Boolean Then Return valor
                    If TypeOf valor Is String Then
                        Dim textoBooleano As String = CStr(valor).Trim().ToLowerInvariant()
                        ' Any text not in this list, including "no" or "", gives False.
                        Return textoBooleano = "true" OrElse textoBooleano = "1" OrElse
                            textoBooleano = "si" OrElse textoBooleano = "sí" OrElse textoBooleano = "verdadero"
                    End If
                    ' Numbers count as True when they are non-zero.
                    Return Convert.ToDouble(valor, CultureInfo.InvariantCulture) <> 0

                Case ParameterValueKind.DateParameter, ParameterValueKind.DateTimeParameter, ParameterValueKind.TimeParameter
                    If TypeOf valor Is Date Then Return valor
                    If TypeOf valor Is String AndAlso Not veladoYNulo Then
                        Dim textoFecha As String = CStr(valor)
                        Dim fecha As Date
                        If Date.TryParse(textoFecha, CultureInfo.CurrentCulture, DateTimeStyles.None, fecha) Then Return fecha
                    End If
                    ' Text that doesn't parse as a date is passed on unchanged.
                    Return valor

            End Select
        Catch
        End Try

        Return valor
    End Function

    ' Saca una tabla del conjunto de datos del trabajo y le da el nombre que espera el informe.
    Private Function ExtraerTabla(ds As DataSet, fila As DataRow) As DataTable
        Dim tabla As DataTable = ds.Tables(Texto(fila("tabla")))
        ' A DataTable can belong to only one DataSet, so it is taken out of the job's set
        ' before being added to another one or handed to the report. Each job table can
        ' therefore be extracted only once; a second row naming the same table finds nothing.
        ds.Tables.Remove(tabla)
        tabla.TableName = Texto(fila("nombreTabla"))
        Return tabla
    End Function

    ' Un subinforme se dicta por su propio nombre o por "#índice" cuando no lo tiene.
    Private Function NombreSubinforme(informe As ReportDocument, clave As String) As String
        If clave.StartsWith("#", StringComparison.Ordinal) Then
            Dim indice As Integer = Integer.Parse(clave.Substring(1), CultureInfo.InvariantCulture)
            ' "#0" stands for the first subreport, by position.
            Return informe.Subreports(indice).Name
        End If
        Return clave
    End Function

    ' Convierte un valor serializado en el trabajo a su tipo.
    Private Function Deserializar(tipo As String, textoValor As String) As Object
        Dim cI As CultureInfo = CultureInfo.InvariantCulture
        Select Case tipo
            Case "null" : Return DBNull.Value
            Case "string" : Return textoValor
            ' Only the exact lowercase "true" gives True.
            Case "boolean" : Return textoValor = "true"
            ' RoundtripKind keeps the Utc or Local kind that the text states with "Z" or an
            ' offset.
            Case "datetime" : Return DateTime.Parse(textoValor, cI, DateTimeStyles.RoundtripKind)
            Case "decimal" : Return Decimal.Parse(textoValor, NumberStyles.Any, cI)
            Case "double" : Return Double.Parse(textoValor, NumberStyles.Any, cI)
            Case "single" : Return Single.Parse(textoValor, NumberStyles.Any, cI)
            Case "int32" : Return Int32.Parse(textoValor, NumberStyles.Any, cI)
            Case "int64" : Return Int64.Parse(textoValor, NumberStyles.Any, cI)
            ' An unknown type name keeps the value as text.
            Case Else : Return textoValor
        End Select
    End Function

    Private Function Texto(valor As Object) As String
        If valor Is Nothing OrElse TypeOf valor Is DBNull Then Return ""
        Return Convert.ToString(valor, CultureInfo.InvariantCulture)
    End Function

    Private Function Entero(valor As Object, porDefecto As Integer) As Integer
        If valor Is Nothing OrElse TypeOf valor Is DBNull Then Return porDefecto
        Return Convert.ToInt32(valor, CultureInfo.InvariantCulture)
    End Function

    Private Function Booleano(valor As Object) As Boolean
        If valor Is Nothing OrElse TypeOf valor Is DBNull Then Return False
        Return Convert.ToBoolean(valor, CultureInfo.InvariantCulture)
    End Function

#End Region

End Module
