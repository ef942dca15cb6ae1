' Builds the list of pending notices that the form shows in lvNotificaciones. cargarNotificaciones
' starts bgwNotificaciones. Its DoWork handler puts together one UNION ALL query against the
' company database, with the branches chosen by IDLICENCIA, the modules enabled in RWEMPRESA and
' the accounting permissions of RWUSUARIOACTIVO. It then appends rows from the common database,
' group contract requests and mailbox counts, sorts everything by fecha and hands the table over
' through e.Result. RunWorkerCompleted turns each row into a list item with a relative-day label
' and a colour, so the columns origen, fecha, notificacion and id must exist in every row source.
Imports System.ComponentModel

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "Notificaciones"

    Private Sub bgwNotificaciones_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwNotificaciones.DoWork
        ' Number of days ahead to look. It stays 0 when the up-down control reads 0, so only items
        ' due today or earlier are shown.
        Dim antelacion As Integer = 0
        If udAntelacionNotificaciones.Value <> 0 Then
            antelacion = Convert.ToInt32(udAntelacionNotificaciones.Value)
        End If
        Dim queryNotificaciones As String = "", unionAll As String = ""
        ' Cutoff date for every date-filtered branch. If the control reads 3, an item qualifies
        ' when its date is at most three days after today.
        Dim fechaNotificaciones As String = formatoFechaDb(Date.Now.AddDays(antelacion))
        ' The accounting permission is turned into a comma-separated string. Its first element
        ' gates the incident notices and its second gates the invoice-review notices further down.
        Dim permisos As String() = traducirPermiso(RWUSUARIOACTIVO("permisoContabilidad"), 1).Split(",")
        Dim dtResultado As New DataTable("notificaciones")
        dtResultado.Columns.Add("origen")
        dtResultado.Columns.Add("fecha")
        dtResultado.Columns.Add("notificacion")
        dtResultado.Columns.Add("id")
        'Notificaciones especificas de empresa
        queryNotificaciones = "" _
            & "SELECT 'tarea' origen, tareas.fecha fecha, tareas.descripcion notificacion, tareas.id id FROM tareas WHERE tareas.fecha <= '" & fechaNotificaciones & "' AND tareas.realizada = false"
        ' The tasks SELECT always comes first, so the query never starts with UNION ALL. From here
        ' on, each enabled branch appends its own SELECT after this separator.
        unionAll = " UNION ALL "
        If IDLICENCIA = 18 OrElse IDLICENCIA = 13 OrElse IDLICENCIA = 69 Then
            If RWEMPRESA("modingresos") OrElse RWEMPRESA("modMecanica") Then
                ' An aggregate with HAVING and no GROUP BY returns either one summary row or none,
                ' so a zero count never shows up as a notice.
                queryNotificaciones &= unionAll & "SELECT 'contabilizaremitidas' origen, CURDATE() fecha, CONCAT(COUNT(id),' Facturas emitidas pendientes de contabilizar') notificacion, 0 id FROM ing_facturas WHERE (contabilizado=0 OR contabilizado IS NULL) AND papelera=0 HAVING COUNT(id)>0"
                If RWEMPRESA("sincronizarRecibosContabilidad") Then
                    queryNotificaciones &= unionAll & "SELECT 'contabilizarcobros' AS origen, CURDATE() AS fecha, CONCAT( COUNT(irc.id), ' Cobros de facturas emitidas pendientes de contabilizar' ) AS notificacion, 0 AS id
FROM ing_reciboscobros irc JOIN ing_recibos ir ON irc.idrecibo = ir.id
WHERE irc.contabilizado = 0 HAVING COUNT(irc.id) > 0"
                End If
            End If
            If RWEMPRESA("modcontabilidad") Then
                ' The fecha of this notice is the last day of the previous year, and only
                ' amortizations dated on or before that day are counted. If the current year is Y,
                ' both use (Y-1)-12-31.
                Dim añoAnterior As Integer = Date.Now.Year - 1
                queryNotificaciones &= unionAll & "SELECT 'amortizacionesContabilidad' origen, '" & añoAnterior & "-12-31' fecha, CONCAT(COUNT(id),' amortizaciones de inmovilizado para generar') notificacion, 0 id FROM cont_inmobilizadoamortizacion WHERE fecha <= '" & añoAnterior & "-12-31' AND contabilizado = false HAVING COUNT(id)>0"
            End If
        End If
        ' AndAlso checks the length before indexing, so an empty permission list never reaches
        ' permisos(0). The element is then evaluated as a Boolean.
        If permisos.Length > 0 AndAlso permisos(0) AndAlso RWEMPRESA("modcontabilidad") Then
            ' The derived table adds two separate counts into one total. For example, 3 apuntes
            ' with an incidencia plus 2 rejected documents give "5 incidencias a resolver", and a
            ' total of 0 yields no row.
            queryNotificaciones &= unionAll & "SELECT 'incidenciaContabilidad' AS origen, CURDATE() AS fecha, CAST(CONCAT(total, ' incidencias a resolver') AS CHAR) AS notificacion, 0 AS id
FROM (SELECT (SELECT COUNT(id) FROM cont_apuntes WHERE incidencia <> '') + (SELECT COUNT(id) FROM cont_rechazoDocumento) AS total) t
WHERE total > 0"
            If {18, 69}.Contains(IDLICENCIA) Then
                queryNotificaciones &= unionAll & "SELECT 'incidenciaContabilidadResuelta' origen, CURDATE() fecha, CONCAT(COUNT(id),' incidencias contables resueltas') notificacion, 0 id FROM cont_apuntes WHERE incidencia <> '' AND solucionIncidencia IS NOT NULL HAVING COUNT(id)>0"
                If RWEMPRESA("modContRevisionCuentas") Then
                    queryNotificaciones &= unionAll & "SELECT 'cuentasContablesRevision' origen, CURDATE() fecha, CONCAT(COUNT(id),' Cuentas contables por revisar') notificacion, 0 id FROM cont_subcuentas WHERE revisado = false HAVING COUNT(id) > 0"
                End If
            End If
            ' The second permission element controls the review notices. Without a second element,
            ' both are skipped.
            If permisos.Length > 1 AndAlso permisos(1) Then
                ' Grouping by YEAR(fecha) gives one notice per fiscal year, with the year appended
                ' to origen. Each year can therefore be told apart when the item is opened.
                queryNotificaciones &= unionAll & "SELECT CONCAT('recibidasContabilidad_', YEAR(fecha)) origen, CURDATE() fecha, CONCAT(COUNT(id),' facturas recibidas para revisar en el ejercicio ', YEAR(fecha)) notificacion, 0 id FROM cont_asientos WHERE origen='Fact. Recibida' AND revisar = true GROUP BY YEAR(fecha) HAVING COUNT(id)>0"
                queryNotificaciones &= unionAll & "SELECT CONCAT('emitidasContabilidad_', YEAR(fecha)) origen, CURDATE() fecha, CONCAT(COUNT(id),' facturas expedidas para revisar en el ejercicio ', YEAR(fecha)) notificacion, 0 id FROM cont_asientos WHERE origen='Fact. Expedida' AND revisar = true GROUP BY YEAR(fecha) HAVING COUNT(id)>0"
            End If
        End If
        If RWEMPRESA("modHospedaje") Then
            ' The number of days before arrival at which prechekin requests become due. A value of
            ' 0 or less turns that notice off below.
            Dim diasPrechekin As Integer = RWEMPRESA("hpd_diasPrechekin")
            ' A checkin of '0001-01-01' is treated as not yet checked in. Arrivals up to the
            ' cutoff that still carry that value appear as one row per reservation, with the
            ' reservation id.
            queryNotificaciones &= unionAll & "SELECT 'hpdReserva' origen, entrada fecha, CONCAT('Entrada de ', CONVERT(cliente USING utf8mb4), ' en la habitación ', CONVERT(hpd_habitaciones.nombre USING utf8mb4)) notificacion, hpd_reservas.id FROM hpd_reservas JOIN hpd_habitaciones ON hpd_reservas.idhabitacion = hpd_habitaciones.id WHERE hpd_reservas.entrada <= '" & fechaNotificaciones & "' AND hpd_reservas.checkin = '0001-01-01' AND hpd_reservas.idcliente<>0 AND hpd_reservas.papelera = 0"
            queryNotificaciones &= unionAll & "SELECT 'hpdReserva' origen, salida fecha, CONCAT('Salida de ', CONVERT(cliente USING utf8mb4), ' en la habitación ', CONVERT(hpd_habitaciones.nombre USING utf8mb4)) notificacion, hpd_reservas.id FROM hpd_reservas JOIN hpd_habitaciones ON hpd_reservas.idhabitacion = hpd_habitaciones.id WHERE hpd_reservas.salida <= '" & fechaNotificaciones & "' AND hpd_reservas.checkout = '0001-01-01' AND hpd_reservas.idcliente<>0  AND hpd_reservas.papelera = 0"
            ' Grouping by reservation date and idLocal gives one row per day and local, and the id
            ' column carries idLocal instead of a reservation id.
            queryNotificaciones &= unionAll & "SELECT 'hpdMinisterioReservas' origen, fecha, 'Emision de RESERVAS de hospedajes al ministerio de interior' notificacion, hpd_habitaciones.idLocal id FROM hpd_reservas JOIN hpd_habitaciones ON hpd_reservas.idhabitacion=hpd_habitaciones.id WHERE hpd_reservas.loteComunicacionReserva = '' AND hpd_reservas.idcliente<>0 AND hpd_reservas.idVinculo=0 AND hpd_reservas.papelera = 0 GROUP BY hpd_reservas.fecha, hpd_habitaciones.idLocal"
            queryNotificaciones &= unionAll & "SELECT 'hpdMinisterioParteViajero' origen, DATE_FORMAT(checkin, '%Y-%m-%d') fecha, 'Emision de PARTE DE VIAJERO de hospedajes al ministerio de interior' notificacion, hpd_habitaciones.idLocal id FROM hpd_reservas JOIN hpd_habitaciones ON hpd_reservas.idhabitacion=hpd_habitaciones.id WHERE hpd_reservas.loteComunicacionParteViajeros = '' AND hpd_reservas.checkin <> '0001-01-01' AND hpd_reservas.idcliente<>0 AND hpd_reservas.papelera = false AND hpd_reservas.idVinculo=0 GROUP BY hpd_reservas.fecha, hpd_habitaciones.idLocal"
            ' Cancellations apply only to reservations already communicated (lote not empty), now
            ' in the papelera, whose cancellation has not been sent yet.
            queryNotificaciones &= unionAll & "SELECT 'hpdMinisterioAnulacionReservas' origen, fecha, 'Emision de ANULACION DE RESERVA de hospedajes al ministerio de interior' notificacion, 0 id FROM hpd_reservas WHERE hpd_reservas.loteComunicacionReserva <> '' AND hpd_reservas.checkin = '0001-01-01' AND hpd_reservas.papelera = true AND hpd_reservas.loteReservaAnulado = 0 GROUP BY hpd_reservas.fecha"
            queryNotificaciones &= unionAll & "SELECT 'hpdMinisterioAnulacionParteViajero' origen, DATE_FORMAT(checkin, '%Y-%m-%d') fecha, 'Emision de ANULACION DE PARTE DE VIAJERO de hospedajes al ministerio de interior' notificacion, 0 id FROM hpd_reservas WHERE hpd_reservas.loteComunicacionParteViajeros <> '' AND hpd_reservas.checkin <> '0001-01-01' AND hpd_reservas.papelera = true AND hpd_reservas.loteParteViajerosAnulado = 0 GROUP BY hpd_reservas.fecha"
            ' The travellers' report of frmEditarParteViajeros: the stays checked in and not yet communicated.
            queryNotificaciones &= unionAll & "SELECT 'hpdGuardiacivil' origen, CURDATE() fecha, CONCAT(COUNT(id), ' partes de viajeros por comunicar') notificacion, 0 id FROM hpd_reservas WHERE papelera=0 AND checkin<>'0001-01-01' AND IFNULL(loteComunicacionParteViajeros,'')='' HAVING COUNT(id)>0"
            If diasPrechekin > 0 Then
                Dim fechaPrechekin As String = formatoFechaDb(Date.Now.AddDays(diasPrechekin))
                ' GROUP BY origen folds all matches into one row. When no reservation matches, no
                ' group exists and no row is returned.
                queryNotificaciones &= unionAll & "SELECT 'hpdEnvioEnlacePrechekin' AS origen, CURDATE() AS fecha, CONCAT('Enviar ', COUNT(hpd_reservas.id), ' SOLICITUDES PRECHEKIN a clientes ') AS notificacion, 0 id FROM hpd_reservas WHERE hpd_reservas.entrada <= '" & fechaPrechekin & "'  AND hpd_reservas.fechaPrechekin IS NULL AND (hpd_reservas.checkin = '0001-01-01' OR hpd_reservas.checkin = '0001-01-01 00:00:00') AND hpd_reservas.idVinculo = 0 AND hpd_reservas.papelera = 0 GROUP BY origen"
            End If
        End If
        If RWEMPRESA("modingresos") Then
            ' One remittance notice per due date. The unaliased 0 still lands in the id column
            ' because UNION ALL takes its column names from the first SELECT.
            queryNotificaciones &= unionAll & "SELECT 'domiciliacioncliente' origen, ing_recibos.vencimiento fecha, CONCAT('Emision de remesa de Domiciliaciónes a ',COUNT(ing_recibos.id),' clientes') notificacion, 0 FROM ing_recibos JOIN ing_facturas ON ing_recibos.idfactura = ing_facturas.id JOIN ing_clientes ON ing_facturas.idcliente = ing_clientes.id WHERE ing_recibos.vencimiento <= '" & fechaNotificaciones & "' AND ing_recibos.situacion <> 'Cobrado' AND ing_recibos.formapago = 'DOMICILIACION' GROUP BY ing_recibos.vencimiento"
            ' Each client notification becomes due antelacionEmail days before proximo. For
            ' example, proximo in 10 days with antelacionEmail 10 already qualifies when the
            ' cutoff is today.
            queryNotificaciones &= unionAll & "SELECT 'noficacionescliente' origen, proximo fecha, CONCAT(COUNT(id), ' Notificaciones de clientes') notificacion, 0 id FROM ing_clientes_noficicaciones WHERE DATE_ADD(proximo, INTERVAL -antelacionEmail DAY) <= '" & fechaNotificaciones & "' GROUP BY proximo"
            ' One billing notice per date and activity, with idactividad passed as id.
            queryNotificaciones &= unionAll & "SELECT 'cuotascliente' origen, proximo fecha, 'Facturación de cuotas de clientes' notificacion, idactividad id FROM ing_clientes_cuotas WHERE proximo <= '" & fechaNotificaciones & "' GROUP BY fecha, idactividad"
        End If
        If RWEMPRESA("modrrhh") Then

        End If
        If RWEMPRESA("modalmacen") Then
            queryNotificaciones &= unionAll & "SELECT CONCAT('ComprasRevision_', YEAR(gast_compras.fecha)) origen, CURDATE() fecha, CONCAT(COUNT(gast_compras.id),' facturas de compras para revisar en el ejercicio ', YEAR(gast_compras.fecha)) notificacion, 0 id FROM gast_compras WHERE revisar = true GROUP BY YEAR(gast_compras.fecha) HAVING COUNT(id) > 0"
            ' Stock is computed as purchases minus sales. A product counts as scarce when that
            ' figure falls below its avisoEscaso threshold.
            queryNotificaciones &= unionAll & "SELECT 'escasoAlmacen' origen, CURDATE() fecha, CONCAT('Existen ', COUNT(alm_productos.id), ' productos con stock escaso en el almacen') notificacion, 0 id FROM alm_inventario JOIN alm_productos ON alm_inventario.idproducto = alm_productos.id WHERE (alm_inventario.compras - alm_inventario.ventas) < alm_productos.avisoEscaso AND alm_productos.papelera=0 HAVING COUNT(alm_productos.id) <> 0"
        End If
        ' The ORDER BY applies to the whole union, not to the last SELECT only.
        queryNotificaciones &= " ORDER BY fecha"
        ' The company query result becomes the working table. Every later source adds rows to it
        ' by these column names.
        dtResultado = consultar(queryNotificaciones, bdEmpresaServer)
        ' Shared tasks live in the common database and are filtered by the licence. They are read
        ' with a separate query because they sit on another server connection.
        Dim notifcaionesTareasComunes As DataTable = consultar("SELECT 'tareacomun' origen, tareas.fecha fecha, tareas.descripcion notificacion, tareas.id id FROM tareas WHERE tareas.fecha <= '" & fechaNotificaciones & "' AND tareas.realizada = false AND idlicencia = " & IDLICENCIA, bdComunServer)
        Dim newRow As DataRow
        ' Rows are copied field by field because the two tables come from different queries and
        ' cannot be merged directly.
        For Each row As DataRow In notifcaionesTareasComunes.Rows
            newRow = dtResultado.NewRow
            newRow("origen") = row("origen")
            newRow("fecha") = row("fecha")
            newRow("notificacion") = row("notificacion")
            newRow("id") = row("id")
            dtResultado.Rows.Add(newRow)
        Next
        If {18, 73}.Contains(IDLICENCIA) Then
            ' GROUP BY idempresa leaves one row per active company that has notices. The count
            ' below is therefore a number of companies, not of individual notices.
            Dim tarearesultados As DataTable = consultar("SELECT notificacionesDespacho.* 
FROM notificacionesDespacho 
JOIN empresas ON notificacionesDespacho.idempresa=empresas.id
WHERE empresas.inactiva=0
GROUP BY idempresa", bdComunServer)
            If tarearesultados.Rows.Count > 0 Then
                newRow = dtResultado.NewRow
                newRow("origen") = "notificacionesDespacho"
                newRow("fecha") = formatoFechaDb(Date.Now.ToShortDateString)
                newRow("notificacion") = tarearesultados.Rows.Count & " Notificaciones para el despacho"
                newRow("id") = 0
                dtResultado.Rows.Add(newRow)
            End If
        End If
        'solicitudes pendientes del grupo
        Try
            ' Only one licence sees the group's pending contract requests. Every other licence
            ' with the modrrhh module instead sees the replies it has not yet viewed.
            If IDLICENCIA = 18 Then
                Dim numeroSolicitudesGrupo As Integer = contarPendientesAsesoria()
                If numeroSolicitudesGrupo > 0 Then
                    newRow = dtResultado.NewRow
                    newRow("origen") = "solicitudesContrato"
                    newRow("fecha") = formatoFechaDb(Date.Now.ToShortDateString)
                    ' The text switches between singular and plural, so a count of 1 reads "1
                    ' solicitud de contrato de cliente pendiente".
                    newRow("notificacion") = numeroSolicitudesGrupo & If(numeroSolicitudesGrupo = 1, " solicitud de contrato de cliente pendiente", " solicitudes de contrato de clientes pendientes")
                    newRow("id") = 0
                    dtResultado.Rows.Add(newRow)
                End If
            Else
                If RWEMPRESA("modrrhh") Then
                    Dim numeroRespuestasNoVistas As Integer = contarRespuestasNoVistas()
                    If numeroRespuestasNoVistas > 0 Then
                        newRow = dtResultado.NewRow
                        newRow("origen") = "solicitudesContratoCliente"
                        newRow("fecha") = formatoFechaDb(Date.Now.ToShortDateString)
                        newRow("notificacion") = "La asesoría ha actualizado " & numeroRespuestasNoVistas & If(numeroRespuestasNoVistas = 1, " solicitud de contrato", " solicitudes de contrato")
                        newRow("id") = 0
                        dtResultado.Rows.Add(newRow)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        If RWEMPRESA("modcontabilidad") Then
            ' The mailbox content is a list of entries separated by "/", each written as
            ' type_count. For example, "compras_4/nominas_2" yields "4 facturas de compra
            ' recibidas" and "2 nominas recibidas".
            Dim contenidoBuzon As String = modComunicaciones.contenidoBuzon()
            If Not String.IsNullOrEmpty(contenidoBuzon) Then
                Dim tiposBuzon = contenidoBuzon.Split("/")
                For Each tipoBuzon In tiposBuzon
                    Dim datosBuzon As String() = tipoBuzon.Split("_")
                    ' Entries without an underscore-separated count, such as an empty piece left
                    ' by a trailing "/", are skipped.
                    If datosBuzon.Length >= 2 Then
                        newRow = dtResultado.NewRow
                        newRow("fecha") = formatoFechaDb(Date.Now.ToShortDateString)
                        newRow("id") = 0
                        Select Case datosBuzon(0)
                            Case "ingresos"
                                newRow("origen") = "buzonCingresos"
                                newRow("notificacion") = datosBuzon(1) & " facturas de ingreso recibidas"
                            Case "compras"
                                newRow("origen") = "buzonCompras"
                                newRow("notificacion") = datosBuzon(1) & " facturas de compra recibidas"
                            Case "gastos"
                                newRow("origen") = "buzonGastos"
                                newRow("notificacion") = datosBuzon(1) & " facturas de gastos recibidas"
                            Case "nominas"
                                newRow("origen") = "buzonNominas"
                                newRow("notificacion") = datosBuzon(1) & " nominas recibidas"
                            Case "extratobancos"
                                newRow("origen") = "buzonExtratobanco"
                                newRow("notificacion") = datosBuzon(1) & " extratos de bancos recibidos"
                            ' Unknown mailbox types jump to the next entry before Rows.Add, so the
                            ' row already created for them is never added.
                            Case Else
                                Continue For
                        End Select
                        dtResultado.Rows.Add(newRow)
                    End If

                Next
            End If
        End If
        ' Sorting again is needed because rows appended after the SQL ORDER BY would otherwise sit
        ' at the end. ToTable takes a sorted copy of the view.
        dtResultado.DefaultView.Sort = "fecha"
        dtResultado = dtResultado.DefaultView.ToTable
        ' The table is handed to RunWorkerCompleted, which runs after this method returns.
        e.Result = dtResultado
    End Sub

    Private Sub bgwNotificaciones_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwNotificaciones.RunWorkerCompleted
        Dim notificaciones As DataTable
        Try
            ' If DoWork raised an exception, reading e.Result throws it again. The handler then
            ' returns and leaves the current list untouched.
            notificaciones = e.Result
        Catch ex As Exception
            Exit Sub
        End Try
        ' The list is cleared only after a result exists, so each list item index equals the row
        ' index used below.
        lvNotificaciones.Items.Clear()
        Try
            For index = 0 To notificaciones.Rows.Count - 1
                Dim fecha As String = notificaciones.Rows(index)("fecha")
                ' Database-style dates containing "-" are rewritten as dd/MM/yyyy. That text is
                ' what gets compared below and shown in the last column.
                If fecha.Contains("-") Then
                    fecha = Date.Parse(fecha).ToString("dd/MM/yyyy")
                End If
                lvNotificaciones.Items.Add(notificaciones.Rows(index)("origen"))
                ' The five comparisons sort the date relative to today: earlier than yesterday,
                ' yesterday, today, tomorrow, or later. For a date with no time part exactly one
                ' branch matches, so each item gets a single label subitem.
                If CDate(fecha) < Date.Now.AddDays(-1).ToShortDateString Then
                    ' The day count runs from the item date to today. An item dated three days ago
                    ' reads "Hace 3 dias".
                    lvNotificaciones.Items(index).SubItems.Add("Hace " & DateDiff(DateInterval.Day, CDate(fecha), Date.Today) & " dias")
                    lvNotificaciones.Items(index).ForeColor = Color.IndianRed
                End If
                If CDate(fecha) = Date.Now.AddDays(-1).ToShortDateString Then
                    lvNotificaciones.Items(index).SubItems.Add("Ayer")
                    lvNotificaciones.Items(index).ForeColor = Color.Red
                End If
                If CDate(fecha) = Date.Now.ToShortDateString Then
                    lvNotificaciones.Items(index).SubItems.Add("Hoy")
                    lvNotificaciones.Items(index).BackColor = Color.GreenYellow
                End If
                If CDate(fecha) = Date.Now.AddDays(1).ToShortDateString Then
                    lvNotificaciones.Items(index).SubItems.Add("Mañana")
                    lvNotificaciones.Items(index).ForeColor = Color.Green
                End If
                If CDate(fecha) > Date.Now.AddDays(1).ToShortDateString Then
                    ' DateDiff starts from the current time, so the partial day is dropped and 1
                    ' is added back. At midday, a date three days ahead gives 2 plus 1, which
                    ' reads "En 3 dias".
                    lvNotificaciones.Items(index).SubItems.Add("En " & (DateDiff(DateInterval.Day, Date.Now, CDate(fecha)) + 1) & " dias")
                    lvNotificaciones.Items(index).ForeColor = Color.YellowGreen
                End If
                ' The remaining subitems come after the label: the notice text, the id, and the
                ' date formatted above.
                lvNotificaciones.Items(index).SubItems.Add(notificaciones.Rows(index)("notificacion"))
                lvNotificaciones.Items(index).SubItems.Add(notificaciones.Rows(index)("id"))
                lvNotificaciones.Items(index).SubItems.Add(fecha)
                ' Scrolls to the item just added, so the list ends showing the last row in date
                ' order.
                lvNotificaciones.Items(lvNotificaciones.Items.Count - 1).EnsureVisible()
            Next
        Catch ex As Exception
            ' An error stops the loop and is shown to the user. Items added before it stay in the
            ' list.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cargarNotificaciones()
        ' If the worker is still busy, RunWorkerAsync raises an exception. That exception is
        ' caught, so the call returns without starting a second run.
        bgwNotificaciones.CancelAsync()
        Try
            bgwNotificaciones.RunWorkerAsync()
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
