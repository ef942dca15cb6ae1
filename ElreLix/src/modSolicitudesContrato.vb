''' <summary>Solicitudes de contrato laboral que la asesoria recibe de las empresas a traves de la app y se tramitan por correo electronico con el modulo de contratos laborales.</summary>
Module modSolicitudesContrato

    ''' <summary>
    ''' Table name that every query in this module concatenates into its SQL, always run against
    ''' bdComunServer.
    ''' </summary>
    Friend Const TABLA As String = "rrhh_solicitudes_contrato"
    ''' <summary>
    ''' Folder name used for uploaded files, both when publishing them and when copying them from
    ''' local storage. The remote download URL in descargarDocumento spells the same name literally,
    ''' so the two must change together.
    ''' </summary>
    Friend Const CARPETA As String = "solicitudes_contrato"

    ''' <summary>
    ''' Stored in the estado column. A new request starts at 0, sending it by email or handling it
    ''' moves it to 1, and a client cancellation sets 4. TextoEstado turns each code into the text
    ''' shown and pushed to the client.
    ''' </summary>
    Friend Const ESTADO_PENDIENTE As Integer = 0
    Friend Const ESTADO_EN_CURSO As Integer = 1
    Friend Const ESTADO_REALIZADA As Integer = 2
    Friend Const ESTADO_RECHAZADA As Integer = 3
    Friend Const ESTADO_ANULADA As Integer = 4

    ''' <summary>
    ''' Stored as-is in tipoSolicitud, which is VARCHAR(20). TipoDe treats a blank or missing value
    ''' as TIPO_ALTA, and summaries, subjects and push texts branch on these exact strings.
    ''' </summary>
    Friend Const TIPO_ALTA As String = "Alta"
    Friend Const TIPO_BAJA As String = "Baja"
    Friend Const TIPO_MODIFICACION As String = "Modificación"
    Friend Const TIPO_DOCUMENTO As String = "Documento"

    Private Const CLAVE_REGISTRO As String = "SolicitudesContrato"
    Private Const TABLA_CONFIG As String = "rrhh_solicitudes_config"

    ''' <summary>
    ''' Fixed list of contract types. The longest entry fits easily in the 100-character
    ''' tipoContrato column.
    ''' </summary>
    Friend ReadOnly TiposContrato() As String = {"Indefinido ordinario",
                                                 "Indefinido fijo-discontinuo",
                                                 "Temporal por circunstancias de la producción",
                                                 "Temporal por sustitución de persona trabajadora",
                                                 "Formativo en alternancia",
                                                 "Formativo para la obtención de práctica profesional",
                                                 "Otro (indicar en el comentario)"}

#Region "Tabla"

    ''' <summary>
    ''' Set only after the CREATE and the column completion both finish. If either throws, the next
    ''' call tries again.
    ''' </summary>
    Private tablaComprobada As Boolean = False
    Private ReadOnly bloqueo As New Object
    ''' <summary>
    ''' Cache for asegurarConfig, kept apart from tablaComprobada because the config table is
    ''' created separately.
    ''' </summary>
    Private configComprobada As Boolean = False

    ''' <summary>
    ''' Any code outside 0–4 yields an empty string, so a push title for an unknown state ends right
    ''' after "Asesoría: ".
    ''' </summary>
    Friend Function TextoEstado(ByVal estado As Integer) As String
        Select Case estado
            Case ESTADO_PENDIENTE : Return "Pendiente"
            Case ESTADO_EN_CURSO : Return "En curso"
            Case ESTADO_REALIZADA : Return "Realizada"
            Case ESTADO_RECHAZADA : Return "Rechazada"
            Case ESTADO_ANULADA : Return "Anulada por el cliente"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Double-checked lock. The first test skips the lock on every call after the first, and the
    ''' second test stops a thread that waited on the lock from repeating the work. Every public
    ''' entry point calls this before touching the table.
    ''' </summary>
    Friend Sub asegurarTabla()
        If tablaComprobada Then Return
        SyncLock bloqueo
            If tablaComprobada Then Return
            execSql("CREATE TABLE IF NOT EXISTS rrhh_solicitudes_contrato (
                id INT(11) NOT NULL AUTO_INCREMENT,
                idempresa INT(11) NOT NULL,
                fechaSolicitud DATETIME,
                usuarioSolicitud VARCHAR(50) DEFAULT '',
                tipoSolicitud VARCHAR(20) DEFAULT 'Alta',
                trabajador VARCHAR(150) DEFAULT '',
                idobrero INT(11) DEFAULT 0,
                nifTrabajador VARCHAR(20) DEFAULT '',
                fechaEfecto DATE NULL,
                motivo VARCHAR(150) DEFAULT '',
                detalle TEXT,
                diasVacaciones DECIMAL(6,2) DEFAULT '0',
                tipoContrato VARCHAR(100) DEFAULT '',
                causaTemporalidad VARCHAR(255) DEFAULT '',
                jornadaCompleta BOOLEAN DEFAULT True,
                horasSemanales DECIMAL(5,2) DEFAULT '40',
                horario VARCHAR(255) DEFAULT '',
                fechaInicio DATE NULL,
                fechaFin DATE NULL,
                puesto VARCHAR(150) DEFAULT '',
                centroTrabajo VARCHAR(255) DEFAULT '',
                salarioBruto DECIMAL(12,2) DEFAULT '0',
                salarioAnual BOOLEAN DEFAULT True,
                numeroPagas INT(2) DEFAULT 14,
                periodoPrueba VARCHAR(100) DEFAULT '',
                documentos TEXT,
                observaciones TEXT,
                estado INT(2) DEFAULT 0,
                respuesta TEXT,
                fechaRespuesta DATETIME NULL,
                usuarioRespuesta VARCHAR(50) DEFAULT '',
                enviadaA VARCHAR(255) DEFAULT '',
                fechaEnvio DATETIME NULL,
                vistoCliente BOOLEAN DEFAULT True,
                documentosRespuesta TEXT,
                PRIMARY KEY (id),
                INDEX ix_solcontrato_empresa (idempresa),
                INDEX ix_solcontrato_estado (estado))", bdComunServer)
            ' CREATE TABLE IF NOT EXISTS leaves an older table untouched, so columns added later
            ' must still be appended here.
            completarColumnas()
            tablaComprobada = True
        End SyncLock
    End Sub

    ''' <summary>Completa las columnas que puedan faltar en tablas creadas antes de que existieran.</summary>
    Private Sub completarColumnas()
        ' Column names are compared case-insensitively, so a column that already exists with
        ' different casing is not added twice.
        Dim existentes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each row As DataRow In consultar("SHOW COLUMNS FROM " & TABLA, bdComunServer).Rows
            existentes.Add(row(0).ToString())
        Next
        ' Each definition here must match the CREATE TABLE in asegurarTabla. A new column has to
        ' be added in both places, or only freshly created tables get it.
        Dim columnas() As (Nombre As String, Definicion As String) = {
            ("fechaSolicitud", "DATETIME"),
            ("usuarioSolicitud", "VARCHAR(50) DEFAULT ''"),
            ("tipoSolicitud", "VARCHAR(20) DEFAULT '" & TIPO_ALTA & "'"),
            ("trabajador", "VARCHAR(150) DEFAULT ''"),
            ("idobrero", "INT(11) DEFAULT 0"),
            ("nifTrabajador", "VARCHAR(20) DEFAULT ''"),
            ("fechaEfecto", "DATE NULL"),
            ("motivo", "VARCHAR(150) DEFAULT ''"),
            ("detalle", "TEXT"),
            ("diasVacaciones", "DECIMAL(6,2) DEFAULT '0'"),
            ("tipoContrato", "VARCHAR(100) DEFAULT ''"),
            ("causaTemporalidad", "VARCHAR(255) DEFAULT ''"),
            ("jornadaCompleta", "BOOLEAN DEFAULT True"),
            ("horasSemanales", "DECIMAL(5,2) DEFAULT '40'"),
            ("horario", "VARCHAR(255) DEFAULT ''"),
            ("fechaInicio", "DATE NULL"),
            ("fechaFin", "DATE NULL"),
            ("puesto", "VARCHAR(150) DEFAULT ''"),
            ("centroTrabajo", "VARCHAR(255) DEFAULT ''"),
            ("salarioBruto", "DECIMAL(12,2) DEFAULT '0'"),
            ("salarioAnual", "BOOLEAN DEFAULT True"),
            ("numeroPagas", "INT(2) DEFAULT 14"),
            ("periodoPrueba", "VARCHAR(100) DEFAULT ''"),
            ("documentos", "TEXT"),
            ("observaciones", "TEXT"),
            ("estado", "INT(2) DEFAULT 0"),
            ("respuesta", "TEXT"),
            ("fechaRespuesta", "DATETIME NULL"),
            ("usuarioRespuesta", "VARCHAR(50) DEFAULT ''"),
            ("enviadaA", "VARCHAR(255) DEFAULT ''"),
            ("fechaEnvio", "DATETIME NULL"),
            ("vistoCliente", "BOOLEAN DEFAULT True"),
            ("documentosRespuesta", "TEXT")}
        ' Columns are added one ALTER at a time, in list order. If a statement fails, the
        ' exception stops the loop and asegurarTabla does not mark the table as checked.
        For Each col In columnas
            If Not existentes.Contains(col.Nombre) Then
                execSql("ALTER TABLE " & TABLA & " ADD COLUMN " & col.Nombre & " " & col.Definicion, bdComunServer)
            End If
        Next
    End Sub

#End Region

#Region "Envio y lectura por el cliente"

    ''' <summary>Condiciones del contrato que el cliente propone en su solicitud desde la app.</summary>
    Friend Class CondicionesContrato
        ''' <summary>
        ''' Defaults mirror the column defaults: type Alta, full-time at 40 hours, annual salary in
        ''' 14 payments.
        ''' </summary>
        Public TipoSolicitud As String = TIPO_ALTA
        Public Trabajador As String = ""
        Public IdObrero As Integer = 0
        Public NifTrabajador As String = ""
        ''' <summary>
        ''' Nullable dates are written as SQL NULL when they have no value. FechaInicio always has a
        ''' value, so an insert always stores a start date.
        ''' </summary>
        Public FechaEfecto As Date? = Nothing
        Public Motivo As String = ""
        Public Detalle As String = ""
        Public DiasVacaciones As Decimal = 0
        Public TipoContrato As String = ""
        Public CausaTemporalidad As String = ""
        Public JornadaCompleta As Boolean = True
        Public HorasSemanales As Decimal = 40
        Public Horario As String = ""
        Public FechaInicio As Date = Date.Today
        Public FechaFin As Date? = Nothing
        Public Puesto As String = ""
        Public CentroTrabajo As String = ""
        Public SalarioBruto As Decimal = 0
        Public SalarioAnual As Boolean = True
        Public NumeroPagas As Integer = 14
        Public PeriodoPrueba As String = ""
    End Class

    ''' <summary>Registra una solicitud de contrato enviada por el cliente, con su documentacion y observaciones.</summary>
    Friend Function enviarSolicitud(ByVal c As CondicionesContrato, ByVal rutas As IEnumerable(Of String), ByVal observaciones As String) As String
        ' Returns an empty string on success or an error message on failure. The row is inserted
        ' only after every file has uploaded, so a failed upload leaves no request behind.
        asegurarTabla()
        Dim fecha As Date = DateTime.Now
        ' One timestamp per submission, to the second. The counter n separates the files of a
        ' single submission.
        Dim clave As String = fecha.ToString("yyyyMMddHHmmss")
        Dim ficheros As New List(Of String)
        Dim n As Integer = 0
        For Each ruta In rutas
            n += 1
            ' Example: the second file, "Nómina José.pdf", becomes sol<clave>_2_NominaJose.pdf.
            ' nombreVisible later shows it as "2. NominaJose.pdf".
            Dim fichero As String = "sol" & clave & "_" & n & "_" & nombreLimpio(IO.Path.GetFileName(ruta))
            ' Files go under the active company's folder. That is the same idempresa the row is
            ' stored with, so descargarDocumento can later find them from the row.
            If Not publicarDocumentacion(ruta, IDEMPRESAACTIVA, CARPETA, fichero) Then
                Return "No se ha podido subir " & IO.Path.GetFileName(ruta) & ": " & UltimoErrorPublicacion
            End If
            ficheros.Add(fichero)
        Next
        ' The invariant culture writes decimals with a dot. Under a culture that uses a comma,
        ' 37.5 would otherwise break the numeric literals in the VALUES list.
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        ' The file names are stored joined by ";". nombreLimpio removes any ";" from a name, so
        ' listaDocumentos can split them back apart. The row starts as pending with an empty reply
        ' and vistoCliente=1, so the client's own new request does not count as an unseen reply.
        execSql("INSERT INTO " & TABLA & " (idempresa, fechaSolicitud, usuarioSolicitud, tipoSolicitud, trabajador, idobrero, nifTrabajador, fechaEfecto, motivo, detalle, diasVacaciones, tipoContrato, causaTemporalidad, jornadaCompleta, horasSemanales, horario, fechaInicio, fechaFin, puesto, centroTrabajo, salarioBruto, salarioAnual, numeroPagas, periodoPrueba, documentos, observaciones, estado, respuesta, vistoCliente) VALUES (" & IDEMPRESAACTIVA & ", " & sqlTexto(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")) & ", " & sqlTexto(usuarioActivo()) & ", " & sqlTexto(c.TipoSolicitud) & ", " & sqlTexto(c.Trabajador) & ", " & c.IdObrero & ", " & sqlTexto(c.NifTrabajador) & ", " & If(c.FechaEfecto.HasValue, sqlTexto(c.FechaEfecto.Value.ToString("yyyy-MM-dd")), "NULL") & ", " & sqlTexto(c.Motivo) & ", " & sqlTexto(c.Detalle) & ", " & c.DiasVacaciones.ToString(inv) & ", " & sqlTexto(c.TipoContrato) & ", " & sqlTexto(c.CausaTemporalidad) & ", " & If(c.JornadaCompleta, "1", "0") & ", " & c.HorasSemanales.ToString(inv) & ", " & sqlTexto(c.Horario) & ", " & sqlTexto(c.FechaInicio.ToString("yyyy-MM-dd")) & ", " & If(c.FechaFin.HasValue, sqlTexto(c.FechaFin.Value.ToString("yyyy-MM-dd")), "NULL") & ", " & sqlTexto(c.Puesto) & ", " & sqlTexto(c.CentroTrabajo) & ", " & c.SalarioBruto.ToString(inv) & ", " & If(c.SalarioAnual, "1", "0") & ", " & c.NumeroPagas & ", " & sqlTexto(c.PeriodoPrueba) & ", " & sqlTexto(String.Join(";", ficheros)) & ", " & sqlTexto(observaciones) & ", " & ESTADO_PENDIENTE & ", '', 1)", bdComunServer)
        Return ""
    End Function

    ''' <summary>
    ''' Keeps only letters, digits and dots. "ñ" is swapped first because FormD would otherwise
    ''' split it into "n" plus a mark. FormD then separates accents into non-spacing marks, which
    ''' are dropped, so "Nómina José.pdf" becomes "NominaJose.pdf". Underscores are removed too,
    ''' which keeps the three-part split in nombreVisible intact.
    ''' </summary>
    Private Function nombreLimpio(ByVal nombre As String) As String
        Dim limpio As String = nombre.Replace("ñ", "n").Replace("Ñ", "N").Normalize(Text.NormalizationForm.FormD)
        Dim sb As New Text.StringBuilder
        For Each c As Char In limpio
            If Globalization.CharUnicodeInfo.GetUnicodeCategory(c) <> Globalization.UnicodeCategory.NonSpacingMark Then
                If Char.IsLetterOrDigit(c) OrElse c = "." Then sb.Append(c)
            End If
        Next
        Dim resultado As String = sb.ToString()
        ' An empty result, or one that starts with a dot, gets a prefix: ".pdf" becomes
        ' "documento.pdf", and a name with no usable characters becomes "documento".
        If resultado = "" OrElse resultado.StartsWith(".") Then resultado = "documento" & resultado
        Return resultado
    End Function

#End Region

#Region "Lectura y mostrado"

    ''' <summary>Resumen en texto de las condiciones solicitadas en una solicitud de contrato.</summary>
    Friend Function resumenContrato(ByVal s As DataRow) As String
        ' Builds the plain-text block that enviarPorCorreo places inside a <pre>. Titles are
        ' padded to 22 characters so values line up in a monospaced font.
        Dim sb As New Text.StringBuilder
        Dim anyadir = Sub(ByVal titulo As String, ByVal v As String)
                          ' Null or blank values add no line at all, so fields the client left
                          ' empty simply vanish from the summary.
                          If v IsNot Nothing AndAlso v.Trim() <> "" Then sb.AppendLine(titulo.PadRight(22) & v.Trim())
                      End Sub
        ' A null or DBNull date gives "", which anyadir then skips.
        Dim fmt = Function(ByVal v As Object) As String
                      If v IsNot Nothing AndAlso Not IsDBNull(v) Then Return CDate(v).ToString("dd/MM/yyyy")
                      Return ""
                  End Function
        Dim tipo As String = TipoDe(s)
        anyadir("Solicitud:", TextoTipo(tipo))
        Dim nif As String = If(s.Table.Columns.Contains("nifTrabajador"), s("nifTrabajador").ToString().Trim(), "")
        anyadir("Trabajador:", s("trabajador").ToString() & If(nif = "", "", " (NIF " & nif & ")"))
        ' Alta, and any unrecognised type, falls through to Case Else and shows the full contract
        ' conditions. The other three types reuse motivo, fechaEfecto and detalle with different
        ' meanings.
        Select Case tipo
            Case TIPO_DOCUMENTO
                anyadir("Documento:", s("motivo").ToString())
                anyadir("Lo necesita antes del:", fmt(s("fechaEfecto")))
                If s("detalle").ToString().Trim() <> "" Then
                    sb.AppendLine() : sb.AppendLine("Detalle:") : sb.AppendLine(s("detalle").ToString().Trim())
                End If
            Case TIPO_BAJA
                anyadir("Fecha de baja:", fmt(s("fechaEfecto")))
                anyadir("Causa de la baja:", s("motivo").ToString())
                ' Days appear only when positive. The "0.#" format shows 2.50 with one decimal and
                ' 3.00 with none.
                If CDec(s("diasVacaciones")) > 0 Then anyadir("Vacaciones pendientes:", CDec(s("diasVacaciones")).ToString("0.#") & " días")
            Case TIPO_MODIFICACION
                anyadir("Fecha de efectos:", fmt(s("fechaEfecto")))
                anyadir("Qué se modifica:", s("motivo").ToString())
                If s("detalle").ToString().Trim() <> "" Then
                    sb.AppendLine() : sb.AppendLine("Descripción del cambio:") : sb.AppendLine(s("detalle").ToString().Trim())
                End If
            Case Else
                anyadir("Tipo de contrato:", s("tipoContrato").ToString())
                anyadir("Causa / sustituye a:", s("causaTemporalidad").ToString())
                ' Always printed, even with default data: 40.00 full-time shows as "Completa - 40
                ' h/semana".
                anyadir("Jornada:", If(CBool(s("jornadaCompleta")), "Completa", "Parcial") & " - " & CDec(s("horasSemanales")).ToString("0.##") & " h/semana")
                anyadir("Horario:", s("horario").ToString())
                anyadir("Fecha de inicio:", fmt(s("fechaInicio")))
                ' A missing end date prints an explicit text instead of being skipped, so an
                ' open-ended contract is still stated.
                anyadir("Fecha de fin:", If(IsDBNull(s("fechaFin")), "Sin fecha de fin", fmt(s("fechaFin"))))
                anyadir("Puesto / categoría:", s("puesto").ToString())
                anyadir("Centro de trabajo:", s("centroTrabajo").ToString())
                ' A zero salary prints "Según convenio" instead of an amount. Otherwise the amount
                ' is followed by annual or monthly and the number of payments, for example
                ' "18.000,00 € anuales en 14 pagas" under a Spanish culture.
                If CDec(s("salarioBruto")) > 0 Then
                    anyadir("Salario bruto:", CDec(s("salarioBruto")).ToString("N2") & " € " & If(CBool(s("salarioAnual")), "anuales", "mensuales") & " en " & s("numeroPagas").ToString() & " pagas")
                Else
                    anyadir("Salario bruto:", "Según convenio")
                End If
                anyadir("Periodo de prueba:", s("periodoPrueba").ToString())
        End Select
        ' The client's comment is appended after any type-specific block, for every type.
        If s("observaciones").ToString().Trim() <> "" Then
            sb.AppendLine() : sb.AppendLine("Comentario del cliente:") : sb.AppendLine(s("observaciones").ToString().Trim())
        End If
        Return sb.ToString()
    End Function

    ''' <summary>Tipo de solicitud (Alta, Baja, Modificacion o Documento). Las solicitudes anteriores a su existencia se entienden de Alta.</summary>
    Friend Function TipoDe(ByVal s As DataRow) As String
        ' The column check allows rows from tables or queries without tipoSolicitud. A blank value
        ' also falls back to TIPO_ALTA.
        Dim tipo As String = If(s.Table.Columns.Contains("tipoSolicitud"), s("tipoSolicitud").ToString().Trim(), "")
        Return If(tipo <> "", tipo, TIPO_ALTA)
    End Function

    ''' <summary>
    ''' Unknown strings are shown as an Alta, matching the fallback in TipoDe.
    ''' </summary>
    Friend Function TextoTipo(ByVal tipo As String) As String
        Select Case tipo
            Case TIPO_BAJA : Return "Baja de trabajador"
            Case TIPO_MODIFICACION : Return "Modificación de contrato"
            Case TIPO_DOCUMENTO : Return "Petición de documento"
            Case Else : Return "Alta de contrato"
        End Select
    End Function

    ''' <summary>
    ''' Alta rows are dated by fechaInicio and the other types by fechaEfecto. Returns "" when that
    ''' date is null.
    ''' </summary>
    Friend Function FechaPrincipal(ByVal s As DataRow) As String
        Dim v As Object = If(TipoDe(s) = TIPO_ALTA, s("fechaInicio"), s("fechaEfecto"))
        If v IsNot Nothing AndAlso Not IsDBNull(v) Then Return CDate(v).ToString("dd/MM/yyyy")
        Return ""
    End Function

    ''' <summary>
    ''' Alta rows are described by contract type. The other types use motivo, which holds the
    ''' document, the cause of the termination or what changes.
    ''' </summary>
    Friend Function DescripcionCorta(ByVal s As DataRow) As String
        If TipoDe(s) <> TIPO_ALTA Then Return s("motivo").ToString()
        Return s("tipoContrato").ToString()
    End Function

    Friend Function listaDocumentos(ByVal s As DataRow) As String()
        ' RemoveEmptyEntries makes an empty or DBNull column give an empty array instead of one
        ' blank name.
        Return s("documentos").ToString().Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Documentos enviados por la asesoria para aportar a una solicitud ya recibida.</summary>
    Friend Function listaDocumentosRespuesta(ByVal s As DataRow) As String()
        ' Returns an empty array when the row has no documentosRespuesta column, so callers need
        ' no check of their own.
        If Not s.Table.Columns.Contains("documentosRespuesta") Then Return {}
        Return s("documentosRespuesta").ToString().Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Documentos del cliente seguidos de los aportados por la asesoria.</summary>
    Friend Function todosLosDocumentos(ByVal s As DataRow) As String()
        ' The client's files come first, then the firm's, in upload order.
        Return listaDocumentos(s).Concat(listaDocumentosRespuesta(s)).ToArray()
    End Function

#End Region

#Region "Seguimiento por la asesoria"

    ''' <summary>Numero de solicitudes pendientes de las empresas activas.</summary>
    Friend Function contarPendientesAsesoria() As Integer
        asegurarTabla()
        ' Only pending requests of companies with inactiva=0 are counted. Requests of inactive
        ' companies stay out of the count.
        Dim dt As DataTable = consultar("SELECT COUNT(s.id) FROM " & TABLA & " s JOIN empresas e ON e.id=s.idempresa WHERE s.estado=" & ESTADO_PENDIENTE & " AND e.inactiva=0", bdComunServer)
        If dt.Rows.Count <> 0 AndAlso Not IsDBNull(dt.Rows(0)(0)) Then Return CInt(dt.Rows(0)(0))
        Return 0
    End Function

    ''' <summary>Solicitud pendiente mas reciente, para abrirla desde la barra de estado.</summary>
    Friend Function ultimaPendienteAsesoria() As DataRow
        asegurarTabla()
        ' The highest id is the most recently inserted pending request. Returns Nothing when there
        ' is none.
        Dim dt As DataTable = consultar("SELECT s.*, e.nombrecomercial AS empresa FROM " & TABLA & " s JOIN empresas e ON e.id=s.idempresa WHERE s.estado=" & ESTADO_PENDIENTE & " AND e.inactiva=0 ORDER BY s.id DESC LIMIT 1", bdComunServer)
        If dt.Rows.Count <> 0 Then Return dt.Rows(0)
        Return Nothing
    End Function

    Friend Function solicitudesAsesoria(ByVal soloAbiertas As Boolean) As DataTable
        asegurarTabla()
        ' The boolean (s.estado=0) sorts as 1 for pending rows, so DESC puts every pending request
        ' first, then the newest by request date. With soloAbiertas only pending and in-progress
        ' rows are returned.
        Return consultar("SELECT s.*, e.nombrecomercial AS empresa FROM " & TABLA & " s JOIN empresas e ON e.id=s.idempresa WHERE e.inactiva=0" & If(soloAbiertas, " AND s.estado IN (" & ESTADO_PENDIENTE & "," & ESTADO_EN_CURSO & ")", "") & " ORDER BY (s.estado=" & ESTADO_PENDIENTE & ") DESC, s.fechaSolicitud DESC", bdComunServer)
    End Function

    Friend Function solicitudesEmpresa() As DataTable
        asegurarTabla()
        ' Unlike the firm's lists, this one keeps every state and does not filter on inactiva.
        Return consultar("SELECT s.*, e.nombrecomercial AS empresa FROM " & TABLA & " s JOIN empresas e ON e.id=s.idempresa WHERE s.idempresa=" & IDEMPRESAACTIVA & " ORDER BY s.fechaSolicitud DESC", bdComunServer)
    End Function

#End Region

#Region "Respuesta por la empresa"

    ''' <summary>Numero de solicitudes de la empresa activa con respuestas de la asesoria sin ver.</summary>
    Friend Function contarRespuestasNoVistas() As Integer
        asegurarTabla()
        ' vistoCliente is cleared by cambiarEstado, so this counts requests whose state changed
        ' since the client last looked.
        Dim dt As DataTable = consultar("SELECT COUNT(id) FROM " & TABLA & " WHERE idempresa=" & IDEMPRESAACTIVA & " AND vistoCliente=0", bdComunServer)
        If dt.Rows.Count <> 0 AndAlso Not IsDBNull(dt.Rows(0)(0)) Then Return CInt(dt.Rows(0)(0))
        Return 0
    End Function

    ''' <summary>Marca como vistas las respuestas de la asesoria a las solicitudes de la empresa.</summary>
    Friend Sub marcarVistasPorCliente()
        asegurarTabla()
        ' Clears every unseen reply of the active company at once, not one request at a time.
        execSql("UPDATE " & TABLA & " SET vistoCliente=1 WHERE idempresa=" & IDEMPRESAACTIVA & " AND vistoCliente=0", bdComunServer)
    End Sub

#End Region

#Region "Acciones de la asesoria sobre la solicitud"

    Friend Function leer(ByVal id As Integer) As DataRow
        asegurarTabla()
        ' The join adds the empresa column that enviarPorCorreo and the detail form read. Returns
        ' Nothing if the id is missing or its company row is gone.
        Dim dt As DataTable = consultar("SELECT s.*, e.nombrecomercial AS empresa FROM " & TABLA & " s JOIN empresas e ON e.id=s.idempresa WHERE s.id=" & id, bdComunServer)
        If dt.Rows.Count <> 0 Then Return dt.Rows(0)
        Return Nothing
    End Function

    ''' <summary>Actualiza el estado y la respuesta de una solicitud y notifica al cliente en la app.</summary>
    Friend Sub cambiarEstado(ByVal id As Integer, ByVal estado As Integer, ByVal respuesta As String)
        asegurarTabla()
        ' Records who answered and when, and sets vistoCliente=0 so contarRespuestasNoVistas
        ' reports it to the client. The push is sent after the update so it reads the stored row.
        execSql("UPDATE " & TABLA & " SET estado=" & estado & ", respuesta=" & sqlTexto(respuesta) & ", fechaRespuesta=" & sqlTexto(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")) & ", usuarioRespuesta=" & sqlTexto(usuarioActivo()) & ", vistoCliente=0 WHERE id=" & id, bdComunServer)
        notificarClientePush(id, estado, respuesta)
    End Sub

    ''' <summary>Envia un aviso push a la cuenta del cliente sobre el cambio de estado de su solicitud. El envio va en segundo plano y sus fallos no interrumpen.</summary>
    Private Sub notificarClientePush(ByVal id As Integer, ByVal estado As Integer, ByVal respuesta As String)
        ' Any failure to read the row ends the notice silently, so a state change never fails
        ' because of the push.
        Dim s As DataRow
        Try
            s = leer(id)
        Catch
            Return
        End Try
        If s Is Nothing Then Return
        Dim idempresa As Integer = CInt(s("idempresa"))
        Dim trabajador As String = s("trabajador").ToString().Trim()
        ' Example: a Baja with a worker named gives "baja de trabajador de <name>". A Documento
        ' request instead uses the document name kept in motivo.
        Dim referencia As String = TextoTipo(TipoDe(s)).ToLower() & If(trabajador = "", "", " de " & trabajador)
        If TipoDe(s) = TIPO_DOCUMENTO Then referencia = "documento: " & s("motivo").ToString().Trim()
        Dim titulo As String = "Asesoría: " & TextoEstado(estado).ToLower()
        Dim texto As String = "Su solicitud de " & referencia & " está " & TextoEstado(estado).ToLower() & "."
        If respuesta.Trim() <> "" Then texto &= " " & respuesta.Trim()
        ' The download hint is added only when the request is done and the firm attached at least
        ' one file.
        If estado = ESTADO_REALIZADA AndAlso listaDocumentosRespuesta(s).Length > 0 Then texto &= " Ya puede descargarlo en la app."
        ' Caps the text at 230 characters: 227 characters plus "..." makes exactly 230.
        If texto.Length > 230 Then texto = texto.Substring(0, 227) & "..."
        ' JSON payload for the app, naming the company and the request. The values are integers,
        ' so no escaping is needed.
        Dim datosNotificacion As String = "{""tipo"":""aviso"",""idEmpresa"":" & idempresa & ",""destino"":""solicitudes de contrato"",""idSolicitud"":" & id & "}"
        ' The caller does not wait for the send, and any exception is swallowed inside the task.
        Task.Run(Sub()
                     Try
                         enviarNotificacionesPush(idempresa, False, titulo, texto, datosNotificacion)
                     Catch
                     End Try
                 End Sub)
    End Sub

    ''' <summary>El cliente anula una solicitud suya pendiente de revision.</summary>
    Friend Function anularPorCliente(ByVal id As Integer) As Boolean
        asegurarTabla()
        ' The query is limited to the active company, so a client can only cancel its own
        ' requests.
        Dim dt As DataTable = consultar("SELECT estado FROM " & TABLA & " WHERE id=" & id & " AND idempresa=" & IDEMPRESAACTIVA, bdComunServer)
        ' Returns False when the request is missing, belongs to another company or has already
        ' left the pending state. Only a pending request is cancelled.
        If dt.Rows.Count = 0 OrElse CInt(dt.Rows(0)(0)) <> ESTADO_PENDIENTE Then Return False
        execSql("UPDATE " & TABLA & " SET estado=" & ESTADO_ANULADA & " WHERE id=" & id, bdComunServer)
        Return True
    End Function

#End Region

#Region "Documentos de respuesta (asesoria a empresa)"

    ''' <summary>Adjunta un documento que ya tiene a mano la asesoria a las aportaciones de respuesta de una solicitud. Deja el nombre del fichero remoto en la solicitud.</summary>
    Friend Function adjuntarDocumentoRespuesta(ByVal id As Integer, ByVal ruta As String) As String
        ' Returns an empty string on success or a message. It does not change the state or notify
        ' the client; that happens in cambiarEstado.
        Dim s As DataRow = leer(id)
        If s Is Nothing Then Return "La solicitud ya no existe."
        ' The order number continues from the firm files already attached: with two present, the
        ' new one is _3_.
        Dim orden As Integer = listaDocumentosRespuesta(s).Length + 1
        Dim fichero As String = "res" & DateTime.Now.ToString("yyyyMMddHHmmss") & "_" & orden & "_" & nombreLimpio(IO.Path.GetFileName(ruta))
        ' Uploaded into the requesting company's folder, not the active company's, so the client's
        ' download path matches.
        If Not publicarDocumentacion(ruta, CInt(s("idempresa")), CARPETA, fichero) Then
            Return "No se ha podido subir " & IO.Path.GetFileName(ruta) & ": " & UltimoErrorPublicacion
        End If
        ' NULLIF turns an empty list into NULL, which CONCAT_WS skips. The first file is therefore
        ' stored alone and later ones get a leading ";".
        execSql("UPDATE " & TABLA & " SET documentosRespuesta=CONCAT_WS(';', NULLIF(documentosRespuesta, ''), " & sqlTexto(fichero) & ") WHERE id=" & id, bdComunServer)
        Return ""
    End Function

    ''' <summary>Nombre con el que se muestra un documento. Los documentos de las solicitudes se guardan con un identificador delante para evitar duplicidades.</summary>
    Friend Function nombreVisible(ByVal fichero As String) As String
        ' Splitting into at most three parts keeps the rest of the name whole. Example:
        ' "res<clave>_1_Nomina.pdf" gives "Asesoría: Nomina.pdf". Names without the prefix, or
        ' with fewer than three parts, are returned unchanged.
        Dim p() As String = fichero.Split({"_"c}, 3)
        If p.Length = 3 AndAlso p(0).StartsWith("sol") Then Return p(1) & ". " & p(2)
        If p.Length = 3 AndAlso p(0).StartsWith("res") Then Return "Asesoría: " & p(2)
        Return fichero
    End Function

    ''' <summary>Descarga a un fichero temporal un documento de una solicitud y lo abre con la aplicacion predeterminada.</summary>
    Friend Sub abrirDocumento(ByVal idempresa As Integer, ByVal fichero As String)
        Dim archivo As String = descargarDocumento(idempresa, fichero)
        ' An empty path means the download failed and a message was already shown, so nothing is
        ' opened.
        If archivo <> "" Then AbrirConShell(archivo)
    End Sub

    ''' <summary>Descarga a un fichero temporal un documento de una solicitud y devuelve su ruta, segun el tipo de publicacion del grupo.</summary>
    Friend Function descargarDocumento(ByVal idempresa As Integer, ByVal fichero As String) As String
        Try
            ' A fixed temp subfolder. Downloading the same file name again overwrites the earlier
            ' copy.
            Dim temp As String = IO.Path.Combine(IO.Path.GetTempPath(), "ElreLix_solicitudes")
            IO.Directory.CreateDirectory(temp)
            Dim destino As String = IO.Path.Combine(temp, fichero)
            ' With remote access the file comes from the web service. Otherwise it is copied from
            ' the file store, whose root is almacenamiento_archivos when set and the application
            ' folder otherwise.
            If PERMISO_CONEXION_REMOTA Then
                ' A trailing "/" is trimmed so the path joins with exactly one slash, and the file
                ' name is URL-escaped.
                Dim remoto As String = RWCONTROL("webservice").ToString().TrimEnd("/"c) & "/archivo/emp_" & idempresa & "/solicitudes_contrato/" & System.Uri.EscapeDataString(fichero)
                Using webClient As New Net.WebClient()
                    webClient.DownloadFile(remoto, destino)
                End Using
            Else
                Dim raizAlmacen As String = AppContext.BaseDirectory
                If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos").ToString() <> "" Then
                    raizAlmacen = RWCONTROL("almacenamiento_archivos").ToString()
                End If
                IO.File.Copy(IO.Path.Combine(raizAlmacen, "archivo", "emp_" & idempresa, CARPETA, fichero), destino, True)
            End If
            Return destino
        Catch ex As Exception
            ' Every error ends here. The user gets a message and callers get "", which
            ' enviarPorCorreo treats as a failure.
            MsgBox("No se ha podido descargar el documento " & fichero & ": " & ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            Return ""
        End Try
    End Function

#End Region

#Region "Tramitacion por correo"

    ''' <summary>Correo de la asesoria donde se tramitan las solicitudes de contrato laboral. Se guarda en BD para que vaya fijo en cada PC.</summary>
    Friend Property CorreoLaboral() As String
        Get
            ' The database value, shared by every PC, wins. The per-user registry value is used
            ' only when the database is unreachable or holds nothing.
            Try
                asegurarConfig()
                Dim dt As DataTable = consultar("SELECT valor FROM " & TABLA_CONFIG & " WHERE clave='emailLaboral'", bdComunServer)
                If dt.Rows.Count > 0 AndAlso dt.Rows(0)(0).ToString().Trim() <> "" Then Return dt.Rows(0)(0).ToString().Trim()
            Catch
            End Try
            Return GetSetting("ElreLix", CLAVE_REGISTRO, "EmailLaboral", "")
        End Get
        Set(ByVal value As String)
            ' The registry is written first, so the value survives locally even if the database
            ' write fails silently.
            SaveSetting("ElreLix", CLAVE_REGISTRO, "EmailLaboral", value)
            Try
                asegurarConfig()
                ' clave is the primary key, so ON DUPLICATE KEY turns a repeated save into an
                ' update of the one row.
                execSql("INSERT INTO " & TABLA_CONFIG & " (clave, valor) VALUES ('emailLaboral', " & sqlTexto(value) & ") ON DUPLICATE KEY UPDATE valor=" & sqlTexto(value), bdComunServer)
            Catch
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Unlike asegurarTabla, this takes no lock. The flag is set only after the CREATE succeeds.
    ''' </summary>
    Private Sub asegurarConfig()
        If configComprobada Then Return
        execSql("CREATE TABLE IF NOT EXISTS " & TABLA_CONFIG & " (clave VARCHAR(50) NOT NULL, valor TEXT, PRIMARY KEY (clave))", bdComunServer)
        configComprobada = True
    End Sub

    ''' <summary>Descarga los documentos de la solicitud y envia un correo al despacho laboral con toda la informacion de la solicitud. Devuelve True si todo se ha enviado.</summary>
    Friend Function enviarPorCorreo(ByVal id As Integer, ByVal destinatario As String, ByVal respuesta As String) As Boolean
        ' Returns False on the first failure: missing request, incomplete sending account, any
        ' failed download or a failed send. The request is marked as sent and moved to in progress
        ' only after the mail has gone.
        Dim s As DataRow = leer(id)
        If s Is Nothing Then Return False
        ' When IDLICENCIA is 18, the sending account is read from the empresas row with id 74;
        ' otherwise the active company's row is used.
        Dim empresa As DataRow = If(IDLICENCIA = 18, consultar("SELECT * FROM empresas WHERE id=74", bdComunServer).Rows(0), RWEMPRESA)
        If empresa("email").ToString().Trim() = "" OrElse empresa("emailservidor").ToString().Trim() = "" Then
            MsgBox("La cuenta de correo de la asesoría no está configurada (email y servidor de salida en los datos de la empresa).", MsgBoxStyle.Exclamation, "Aviso")
            Return False
        End If
        Dim adjuntos As New List(Of String)
        ' Only the client's documents are attached, not the firm's replies. A single failed
        ' download cancels the whole send before anything is mailed.
        For Each documento In listaDocumentos(s)
            Dim archivo As String = descargarDocumento(CInt(s("idempresa")), documento)
            If archivo = "" Then Return False
            adjuntos.Add(archivo)
        Next
        Dim trabajador As String = s("trabajador").ToString().Trim()
        Dim tipo As String = TipoDe(s)
        ' Example: "Solicitud de baja de trabajador - <worker> - <company>". The worker part is
        ' dropped when the name is blank.
        Dim asunto As String = "Solicitud de " & TextoTipo(tipo).ToLower() & If(trabajador = "", "", " - " & trabajador) & " - " & s("empresa").ToString()
        Dim verbo As String = If(tipo = TIPO_BAJA, "solicita tramitar la baja", If(tipo = TIPO_MODIFICACION, "solicita una modificación del contrato", If(tipo = TIPO_DOCUMENTO, "solicita un documento", "solicita la preparación de un contrato")))
        ' The company, the worker and the summary are HTML-encoded, and the summary keeps its
        ' padded layout inside <pre>.
        Dim cuerpo As String = "<html><body style=""font-family:Arial,Helvetica,sans-serif; font-size:14px; color:#222;"">" &
                               "<p>Hola,</p>" &
                               "<p>La empresa <strong>" & Net.WebUtility.HtmlEncode(s("empresa").ToString()) & "</strong> " & verbo & If(trabajador = "", "", If(tipo = TIPO_ALTA, " para ", " de ") & "<strong>" & Net.WebUtility.HtmlEncode(trabajador) & "</strong>") & ".</p>" &
                               "<pre style=""font-family:Consolas,'Courier New',monospace; font-size:13px; background:#f6f8fb; border:1px solid #cdd5e0; padding:10px;"">" & Net.WebUtility.HtmlEncode(resumenContrato(s)) & "</pre>" &
                               If(adjuntos.Count = 0, "", "<p>Se " & If(adjuntos.Count = 1, "adjunta 1 documento", "adjuntan " & adjuntos.Count & " documentos") & If(tipo = TIPO_ALTA, " de identidad del trabajador", "") & ".</p>") &
                               "<p>Solicitud n.º " & id & ", recibida el " & CDate(s("fechaSolicitud")).ToString("dd/MM/yyyy HH:mm") & ".</p>" &
                               "<p>Un saludo.</p></body></html>"
        ' Attachment paths are joined with ";" for enviar, and the sending credentials come from
        ' the company row chosen above.
        If Not enviar(empresa("email").ToString(), asunto, destinatario, cuerpo, String.Join(";", adjuntos), empresa("emailservidor").ToString(), empresa("emailservidorImap").ToString(), empresa("emailclave").ToString(), CBool(empresa("emailSsl"))) Then
            Return False
        End If
        execSql("UPDATE " & TABLA & " SET enviadaA=" & sqlTexto(destinatario) & ", fechaEnvio=" & sqlTexto(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")) & " WHERE id=" & id, bdComunServer)
        ' Moves the request to in progress with the given reply. This also sets vistoCliente=0 and
        ' sends the push.
        cambiarEstado(id, ESTADO_EN_CURSO, respuesta)
        Return True
    End Function

    ''' <summary>Marca la solicitud en curso y abre un simulador de contratos con el detalle de la solicitud a la vista.</summary>
    Friend Sub tramitar(ByVal id As Integer)
        ' Works only when the active company is the one that made the request; otherwise it stops
        ' with a message and nothing changes.
        Dim s As DataRow = leer(id)
        If s Is Nothing Then Return
        If CInt(s("idempresa")) <> IDEMPRESAACTIVA Then
            MsgBox("No se ha podido cambiar a la empresa de la solicitud.", MsgBoxStyle.Exclamation, "Aviso")
            Return
        End If
        ' Only a pending request changes state. Its existing reply is kept, and the change still
        ' notifies the client.
        If CInt(s("estado")) = ESTADO_PENDIENTE Then cambiarEstado(id, ESTADO_EN_CURSO, s("respuesta").ToString())
        ' Document requests stop after the state change, because there is no contract to simulate.
        If TipoDe(s) = TIPO_DOCUMENTO Then Return
        ' The row is read again so the detail form shows the state just updated.
        Dim aplicacion As New frmSolicitudContratoDetalle(leer(id))
        Using simulador As New frmContratosLaborales(0)
            ' The detail form is placed in the Shown handler because only then is the simulator on
            ' a screen. It goes at the right edge of that screen's working area, 40 pixels below
            ' the top, and Math.Max keeps its left side inside the area.
            AddHandler simulador.Shown, Sub()
                                            aplicacion.StartPosition = FormStartPosition.Manual
                                            Dim areaTrabajo As Rectangle = Screen.FromControl(simulador).WorkingArea
                                            aplicacion.Location = New Point(Math.Max(areaTrabajo.Left, areaTrabajo.Right - aplicacion.Width), areaTrabajo.Top + 40)
                                            aplicacion.Show(simulador)
                                        End Sub
            ' Blocks until the simulator closes. The detail form is owned by it and is disposed
            ' afterwards.
            simulador.ShowDialog()
        End Using
        aplicacion.Dispose()
    End Sub

#End Region

#Region "Utilidades"

    Friend Function usuarioActivo() As String
        Try
            ' Any failure to reach the main form's user label gives an empty name instead of an
            ' exception.
            Return My.Forms.frmPrincipal.lbUsuario.Text
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Wraps a value as a SQL string literal. Nothing and DBNull become ''. Backslashes are doubled
    ''' and single quotes doubled, so O'Neil becomes 'O''Neil'.
    ''' </summary>
    Friend Function sqlTexto(ByVal v As Object) As String
        Dim t As String = If(v Is Nothing OrElse IsDBNull(v), "", v.ToString())
        Return "'" & t.Replace("\", "\\").Replace("'", "''") & "'"
    End Function

#End Region

End Module
