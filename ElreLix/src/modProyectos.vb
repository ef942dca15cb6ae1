''' <summary>
''' Copies an existing project into new database rows: its header, its tasks, each task's labour,
''' external and material lines, and its indirect costs. All dates are moved so the copy starts on
''' today's date. duplicar first reads the source rows and works out the next project number for the
''' current year. It then inserts the new header and, for each task, inserts a copy and hands the
''' old and new task ids to the three task helpers, which copy that task's child lines. The indirect
''' costs are copied last. Progress goes to the BackgroundWorker as steps 1 to 4, and the new
''' project's id is returned.
''' </summary>
Module modProyectos

    ''' <summary>
    ''' Rows(0) requires that a project with idProyecto exists. ReportProgress requires the worker
    ''' to have WorkerReportsProgress enabled, otherwise it throws InvalidOperationException.
    ''' </summary>
    Friend Function duplicar(idProyecto As Integer, bgwDuplicarTarea As System.ComponentModel.BackgroundWorker) As Integer
        'obtener datos del proyecto a duplicar
        Dim rwProyecto As DataRow = modConexionServer.consultar("SELECT * FROM pyt_proyectos WHERE id=" & idProyecto & "", modConexionServer.bdEmpresaServer).Rows(0)
        'obtener tareas del proyecto a duplicar
        Dim tbTareas As DataTable = modConexionServer.consultar("SELECT * FROM pyt_proyectos_tareas WHERE idProyecto=" & idProyecto & " ORDER BY inicio ASC", modConexionServer.bdEmpresaServer)
        'obtener gastos indirectos del proyecto a duplicar
        Dim tbGastosIndirectos As DataTable = modConexionServer.consultar("SELECT * FROM pyt_proyectos_GastosIndirectos WHERE idProyecto=" & idProyecto & "", modConexionServer.bdEmpresaServer)

        Dim idProyectoDuplicado As Integer = 0
        ' Taken once, so the project date, the number's year and every shifted date come from the
        ' same instant.
        Dim fechaActual As Date = Date.Now
        'calcular el nuevo numero de proyecto
        Dim numero As Integer = 1
        Dim año As Integer = fechaActual.Year
        ' Numbers restart each year: the next number is the highest one among this year's projects
        ' not in the papelera, plus one. For example, a maximum of 14 gives 15. A year with no
        ' projects returns NULL, so numero stays 1.
        Dim sql = "SELECT MAX(numero) FROM pyt_proyectos WHERE fecha BETWEEN '" & año & "-01-01' AND '" & año & "-12-31' AND papelera=False"
        Dim rwNumero As DataRow = modConexionServer.consultar(sql, modConexionServer.bdEmpresaServer).Rows(0)
        If Not IsDBNull(rwNumero.Item(0)) Then
            numero = rwNumero.Item(0) + 1
        End If
        bgwDuplicarTarea.ReportProgress(1)

        'fechas de inicio y fin
        Dim fechaInicio As Date = rwProyecto("inicio")
        Dim fechaFin As Date = rwProyecto("fin")
        ' Keeps the source project's length. For example, inicio 1 March and fin 11 March give 10,
        ' so the copy runs from today to today plus 10 days. Days truncates any partial day.
        Dim duracion As Integer = (fechaFin - fechaInicio).Days
        fechaInicio = fechaActual
        fechaFin = fechaActual.AddDays(duracion)

        'crear proyecto nuevo en basde de datos
        Dim nombre As String = rwProyecto("nombre")
        Dim idActividad As Integer = rwProyecto("idactividad")
        Dim sincronizado As String = modFunciones_comunes.formatoFechaHoraDb(DateTime.Now)

        ' The INSERT and SELECT LAST_INSERT_ID() run in one command, so the first cell of the
        ' result is the new project's id. Only these seven columns are written; cliente and the
        ' other source columns are not copied. Single quotes in the name are doubled.
        idProyectoDuplicado = modConexionServer.consultar("INSERT INTO pyt_proyectos (fecha, numero, inicio, fin, nombre,  idactividad, sincronizado) VALUES ('" & modFunciones_comunes.formatoFechaDb(fechaActual.ToShortDateString()) & "', " & numero & ", '" & modFunciones_comunes.formatoFechaDb(fechaInicio.ToShortDateString()) & "', '" & modFunciones_comunes.formatoFechaDb(fechaFin.ToShortDateString()) & "', '" & nombre.Replace("'", "''") & "', " & idActividad & ",  '" & sincronizado & "'); SELECT LAST_INSERT_ID()", modConexionServer.bdEmpresaServer).Rows(0).Item(0)
        bgwDuplicarTarea.ReportProgress(2)

        ' Day offset applied to every task. Tasks are read ordered by inicio, so it is computed
        ' once, from the earliest task's start up to today. Shifting all tasks by the same amount
        ' keeps their spacing. For example, if the first task began 5 days before today, every
        ' task moves forward 5 days. With no tasks the loop never runs and no offset is needed.
        Dim benefaccio As Integer = 0
        For i = 0 To tbTareas.Rows.Count - 1
            If i = 0 Then
                Dim dtDate As Date = CDate(tbTareas.Rows(i)("inicio"))
                benefaccio = (fechaActual - dtDate).Days
            End If
            ' The source task's id. The helpers use it to find the child lines to copy.
            Dim idTarea As Integer = tbTareas.Rows(i)("id")
            'crear tareas
            Dim nombreTarea As String = tbTareas.Rows(i)("nombre")
            Dim inicio As Date = tbTareas.Rows(i)("inicio")
            inicio = inicio.AddDays(benefaccio)
            Dim fin As Date = tbTareas.Rows(i)("fin")
            fin = fin.AddDays(benefaccio)
            ' duracion is copied as it is, not worked out again from the shifted dates.
            Dim duraciontarea As Integer = tbTareas.Rows(i)("duracion")
            ' The cost fields go through formatoDecimalDb and are inserted as quoted strings.
            Dim costeManoObra As String = modFunciones_comunes.formatoDecimalDb(tbTareas.Rows(i)("costeManoObra"))
            Dim costeExternos As String = modFunciones_comunes.formatoDecimalDb(tbTareas.Rows(i)("costeExternos"))
            Dim costeMateriales As String = modFunciones_comunes.formatoDecimalDb(tbTareas.Rows(i)("costeMateriales"))
            Dim costeTotal As String = modFunciones_comunes.formatoDecimalDb(tbTareas.Rows(i)("costeTotal"))
            Dim notas As String = tbTareas.Rows(i)("notas")

            ' The child rows below attach to the id this same insert returns.
            Dim idTareaDuplicada As Integer = modConexionServer.consultar("INSERT INTO pyt_proyectos_tareas (idProyecto, nombre, inicio, fin, duracion, costeManoObra, costeExternos, costeMateriales, costeTotal, notas) VALUES (" & idProyectoDuplicado & ", '" & nombreTarea.Replace("'", "''") & "', '" & modFunciones_comunes.formatoFechaDb(inicio.ToShortDateString()) & "', '" & modFunciones_comunes.formatoFechaDb(fin.ToShortDateString()) & "', " & duraciontarea & ", '" & costeManoObra & "', '" & costeExternos & "', '" & costeMateriales & "', '" & costeTotal & "', '" & notas.Replace("'", "''") & "'); SELECT LAST_INSERT_ID()", modConexionServer.bdEmpresaServer).Rows(0).Item(0)
            'gravar relacion de mano de obra, materiales y externos con sus tareas
            gravarTareasManoObra(idTarea, idTareaDuplicada)
            ' Each helper reads the lines under the old task id and inserts them under the new
            ' one. The three helpers are independent of each other.
            gravarTareasExternos(idTarea, idTareaDuplicada)
            gravarTareasMateriales(idTarea, idTareaDuplicada)
        Next
        ' Step 3 is reported only after every task and its child lines have been copied.
        bgwDuplicarTarea.ReportProgress(3)
        gravarGastosIndirectos(idProyectoDuplicado, tbGastosIndirectos)
        bgwDuplicarTarea.ReportProgress(4)
        Return idProyectoDuplicado
    End Function

    ''' <summary>
    ''' Uses the table duplicar read at the start instead of querying again. Each row is inserted
    ''' under the new project id.
    ''' </summary>
    Private Sub gravarGastosIndirectos(idProyectoDuplicado As Integer, tbGastosIndirectos As DataTable)
        For i = 0 To tbGastosIndirectos.Rows.Count - 1
            Dim tipo As String = tbGastosIndirectos.Rows(i)("tipo")
            Dim concepto As String = tbGastosIndirectos.Rows(i)("concepto")
            Dim uds As String = modFunciones_comunes.formatoDecimalDb(tbGastosIndirectos.Rows(i)("uds"))
            Dim precio As String = modFunciones_comunes.formatoDecimalDb(tbGastosIndirectos.Rows(i)("precio"))
            Dim total As String = modFunciones_comunes.formatoDecimalDb(tbGastosIndirectos.Rows(i)("total"))
            Dim afeccion As String = modFunciones_comunes.formatoDecimalDb(tbGastosIndirectos.Rows(i)("afeccion"))
            ' Concatenated as True or False without quotes, which MySQL reads as its boolean
            ' literals.
            Dim prorrateo As Boolean = tbGastosIndirectos.Rows(i)("prorrateo")
            Dim coste As String = modFunciones_comunes.formatoDecimalDb(tbGastosIndirectos.Rows(i)("coste"))

            modConexionServer.execSql("INSERT INTO pyt_proyectos_GastosIndirectos (idProyecto, tipo, concepto, uds, precio, total, afeccion, prorrateo, coste) VALUES (" & idProyectoDuplicado & ", '" & tipo.Replace("'", "''") & "', '" & concepto.Replace("'", "''") & "', '" & uds & "', '" & precio & "', '" & total & "', '" & afeccion & "', " & prorrateo & ", '" & coste & "')", modConexionServer.bdEmpresaServer)
        Next
    End Sub

    ''' <summary>
    ''' Copies a task's material lines. For each line, referencia and concepto have their quotes
    ''' doubled and uds, precio and total are formatted as decimals, then the line is inserted under
    ''' idTareaDuplicada.
    ''' </summary>
    Private Sub gravarTareasMateriales(idTarea As Integer, idTareaDuplicada As Integer)
        Dim tbMateriales As DataTable = modConexionServer.consultar("SELECT * FROM pyt_proyectos_tareas_Materiales WHERE idProyectoTarea=" & idTarea & "", modConexionServer.bdEmpresaServer)
        For i = 0 To tbMateriales.Rows.Count - 1
            Dim refrencia As String = tbMateriales.Rows(i)("referencia")
            Dim concepto As String = tbMateriales.Rows(i)("concepto")
            Dim uds As String = modFunciones_comunes.formatoDecimalDb(tbMateriales.Rows(i)("uds"))
            Dim precio As String = modFunciones_comunes.formatoDecimalDb(tbMateriales.Rows(i)("precio"))
            Dim total As String = modFunciones_comunes.formatoDecimalDb(tbMateriales.Rows(i)("total"))

            modConexionServer.execSql("INSERT INTO pyt_proyectos_tareas_Materiales (idProyectoTarea, referencia, concepto, uds, precio, total) VALUES (" & idTareaDuplicada & ", '" & refrencia.Replace("'", "''") & "', '" & concepto.Replace("'", "''") & "', '" & uds & "', '" & precio & "', '" & total & "')", modConexionServer.bdEmpresaServer)
        Next
    End Sub

    ''' <summary>
    ''' Same pattern as materials, but with referencia only and no concepto.
    ''' </summary>
    Private Sub gravarTareasExternos(idTarea As Integer, idTareaDuplicada As Integer)
        Dim tbExternos As DataTable = modConexionServer.consultar("SELECT * FROM pyt_proyectos_tareas_externos WHERE idProyectoTarea=" & idTarea & "", modConexionServer.bdEmpresaServer)
        For i = 0 To tbExternos.Rows.Count - 1
            Dim referencia As String = tbExternos.Rows(i)("referencia")
            Dim uds As String = modFunciones_comunes.formatoDecimalDb(tbExternos.Rows(i)("uds"))
            Dim precio As String = modFunciones_comunes.formatoDecimalDb(tbExternos.Rows(i)("precio"))
            Dim total As String = modFunciones_comunes.formatoDecimalDb(tbExternos.Rows(i)("total"))

            modConexionServer.execSql("INSERT INTO pyt_proyectos_tareas_externos (idProyectoTarea, referencia, uds, precio, total) VALUES (" & idTareaDuplicada & ", '" & referencia.Replace("'", "''") & "', '" & uds & "', '" & precio & "', '" & total & "')", modConexionServer.bdEmpresaServer)
        Next
    End Sub

    ''' <summary>
    ''' Copies labour lines. idObrero is numeric, so it goes in unquoted and still points at the
    ''' same worker.
    ''' </summary>
    Private Sub gravarTareasManoObra(idTarea As Integer, idTareaDuplicada As Integer)
        Dim tbManoObra As DataTable = modConexionServer.consultar("SELECT * FROM pyt_proyectos_tareas_manoObra WHERE idProyectoTarea=" & idTarea & "", modConexionServer.bdEmpresaServer)
        For i = 0 To tbManoObra.Rows.Count - 1
            Dim idObrero As Integer = tbManoObra.Rows(i)("idObrero")
            Dim uds As String = modFunciones_comunes.formatoDecimalDb(tbManoObra.Rows(i)("uds"))
            Dim precio As String = modFunciones_comunes.formatoDecimalDb(tbManoObra.Rows(i)("precio"))
            Dim total As String = modFunciones_comunes.formatoDecimalDb(tbManoObra.Rows(i)("total"))

            modConexionServer.execSql("INSERT INTO pyt_proyectos_tareas_manoObra (idProyectoTarea, idObrero, uds, precio, total) VALUES (" & idTareaDuplicada & ", " & idObrero & ", '" & uds & "', '" & precio & "', '" & total & "')", modConexionServer.bdEmpresaServer)
        Next
    End Sub


End Module
