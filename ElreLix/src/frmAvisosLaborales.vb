''' <summary>
''' Ventana única de avisos: concentra las comunicaciones y vencimientos que
''' exige la legislación española en los días próximos. Está pensada para la
''' figura del asesor: en un vistazo, todo lo que hay que mandar, pagar o
''' declarar. No envía ningún aviso: calcula lo pendiente a partir de los datos
''' que ya están dados de alta en el programa (contratos, bajas, IT, nóminas) y
''' lo ofrece para hacerlo desde su sitio. Se construye en tiempo real y no
''' guarda nada, así que no hay tablas nuevas.
''' </summary>
Partial Public Class frmAvisosLaborales

    ' Origen de datos de la rejilla: se rellena desde cargar().
    Private ReadOnly tabla As New DataTable

    Public Sub New()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Resto de la inicialización, después de InitializeComponent()
        modAsesoriaUI.estiloAsesoria(Me)

        ' Definición del origen de datos.
        With tabla.Columns
            .Add("prioridad", GetType(Integer))
            .Add("tipo", GetType(String))
            .Add("fecha", GetType(Date))
            .Add("trabajador", GetType(String))
            .Add("detalle", GetType(String))
            .Add("idobrero", GetType(Integer))
        End With
        ' The grid shows the table's DefaultView, so the sort set at the end of cargar() decides
        ' the display order. A missing date is DBNull and sorts before any date within the same
        ' priority.
        rejilla.DataSource = tabla

        ' --------------------------- Manejadores ---------------------------
        AddHandler rejilla.DataBindingComplete, Sub() formatear()
        AddHandler rejilla.CellDoubleClick, Sub(s, e) abrirTrabajador(e.RowIndex)
        AddHandler btnActualizar.Click, Sub() cargar()
        AddHandler Load, Sub() cargar()
    End Sub

    ' -----------------------------------------------------------------------
    '      FORMATEO DE LA REJILLA
    ' -----------------------------------------------------------------------
    Private Sub formatear()
        ' These columns are hidden rather than dropped because the colouring reads prioridad and
        ' abrirTrabajador reads idobrero.
        rejilla.Columns("idobrero").Visible = False
        rejilla.Columns("prioridad").Visible = False

        rejilla.Columns("tipo").HeaderText = "Tipo"
        rejilla.Columns("tipo").Width = 210
        rejilla.Columns("fecha").HeaderText = "Fecha / plazo"
        rejilla.Columns("fecha").Width = 100
        rejilla.Columns("trabajador").HeaderText = "Trabajador"
        rejilla.Columns("trabajador").Width = 230
        rejilla.Columns("detalle").HeaderText = "Detalle"
        rejilla.Columns("detalle").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        ' Color del texto según la urgencia del aviso.
        For Each fila As DataGridViewRow In rejilla.Rows
            ' DataBindingComplete fires again after every reload, so the colours are reapplied
            ' each time. Any priority other than 1 or 2 is shown as informative.
            Select Case CInt(fila.Cells("prioridad").Value)
                Case 1 : fila.DefaultCellStyle.ForeColor = Color.Firebrick
                Case 2 : fila.DefaultCellStyle.ForeColor = Color.DarkOrange
                Case Else : fila.DefaultCellStyle.ForeColor = Color.SteelBlue
            End Select
        Next
    End Sub

    ' -----------------------------------------------------------------------
    '      CONSTRUCCIÓN DEL LISTADO
    ' -----------------------------------------------------------------------
    ''' <summary>
    ''' Añade un aviso al listado. La prioridad determina el color y el orden:
    ''' 1 vencido o urgente, 2 próximos días, 3 informativo.
    ''' </summary>
    Private Sub aviso(prioridad As Integer, tipo As String, fecha As Date?,
                      trabajador As String, detalle As String, Optional idObrero As Integer = 0)
        Dim fila As DataRow = tabla.NewRow
        fila("prioridad") = prioridad
        fila("tipo") = tipo
        fila("fecha") = If(fecha.HasValue, CObj(fecha.Value), DBNull.Value)
        fila("trabajador") = trabajador
        fila("detalle") = detalle
        ' General deadlines pass no worker and keep 0 here, which marks the row as not openable.
        fila("idobrero") = idObrero
        tabla.Rows.Add(fila)
    End Sub

    ''' <summary>
    ''' Recorre los datos que ya están en el programa y genera los avisos:
    ''' contratos sin comunicar al SEPE, altas pendientes en la Seguridad
    ''' Social, bajas, certificados, contratos que terminan, IT abiertas, datos
    ''' incompletos, modelo 145 inexistente y nóminas sin calcular, además de
    ''' los plazos mensuales y anuales.
    ''' </summary>
    Private Sub cargar()
        ' Clearing first matters because this runs again on every refresh and after each contracts
        ' dialog closes; without it every notice would be listed twice.
        tabla.Rows.Clear()
        Dim hoy As Date = Date.Today
        Dim anio As Integer = hoy.Year

        ' Nombre completo del trabajador.
        Dim expNombre As String =
            "CONCAT(IFNULL(o.nombre,''),' ',IFNULL(o.apellido1,''),' ',IFNULL(o.apellido2,''))"

        ' Only the database checks are inside the Try. A failure leaves a single error row, and
        ' the monthly and yearly deadlines below are still added.
        Try
            ' --- Contratos ----------------------------------------------------
            Dim tContratos As DataTable = consultar(
                "SELECT k.*, o.id AS idob, " & expNombre & " AS trabajador, " &
                "o.fechanacimiento, o.NSS, o.cif " &
                "FROM rrhh_contratos k " &
                "INNER JOIN rrhh_obreros o ON o.id=k.idobrero " &
                "WHERE k.papelera=0", bdEmpresaServer)

            For Each con As DataRow In tContratos.Rows
                Dim trabajador As String = con.Item("trabajador").ToString.Trim
                Dim idOb As Integer = CInt(con.Item("idob"))
                Dim alta As Date = CDate(con.Item("fechaAlta"))
                ' A null fechaBaja means the contract has no end date.
                Dim baja As Date? = If(IsDBNull(con.Item("fechaBaja")),
                                       CType(Nothing, Date?), CDate(con.Item("fechaBaja")))
                ' A contract ending today still counts as active.
                Dim activo As Boolean = alta <= hoy AndAlso
                                        (Not baja.HasValue OrElse baja.Value >= hoy)

                ' Alta en Seguridad Social: antes del inicio de la prestación de servicios.
                If Not CBool(con.Item("altaSS")) AndAlso
                   (Not baja.HasValue OrElse baja.Value >= hoy.AddDays(-30)) Then
                    ' The alta is urgent once the start date is tomorrow or earlier.
                    aviso(If(alta <= hoy.AddDays(1), 1, 2), "Alta en Seguridad Social", alta,
                       trabajador,
                       "Comunicar el alta a la TGSS antes del inicio de la prestación " &
                       "de servicios (Sistema RED).", idOb)
                End If

                ' Comunicación al SEPE (Contrat@) en los 10 días hábiles siguientes al alta.
                If Not CBool(con.Item("comunicadoSepe")) AndAlso alta >= hoy.AddDays(-60) Then
                    ' Counting starts the day after alta. For example, an alta on a Friday gives a
                    ' limit 14 days later, on the Friday two weeks on.
                    Dim limite As Date = sumarDiasHabiles(alta, 10)
                    aviso(If(limite < hoy, 1, 2), "Comunicar contrato (Contrat@)", limite,
                       trabajador,
                       $"Comunicación del contrato al SEPE en los 10 días hábiles " &
                       $"siguientes a su concertación (alta {alta:dd/MM/yyyy}).", idOb)
                End If

                ' Baja: comunicación a la TGSS en los 3 días naturales siguientes y
                ' certificado de empresa a los 10 días del cese.
                If baja.HasValue AndAlso baja.Value >= hoy.AddDays(-60) AndAlso
                   baja.Value <= hoy.AddDays(30) Then
                    If Not CBool(con.Item("bajaSS")) Then
                        ' A cese on the 10th gives a deadline of the 13th, and the notice turns
                        ' red from the 14th.
                        aviso(If(baja.Value.AddDays(3) < hoy, 1, 2), "Baja en Seguridad Social",
                           baja.Value.AddDays(3), trabajador,
                           $"Comunicar la baja (cese {baja:dd/MM/yyyy}) en los 3 " &
                           "días naturales siguientes.", idOb)
                    End If
                    ' The certificate is only requested once the cese has happened, and it stays
                    ' orange even after its 10 days have passed.
                    If Not CBool(con.Item("certificadoEmpresa")) AndAlso
                       baja.Value <= hoy Then
                        aviso(2, "Certificado de empresa", baja.Value.AddDays(10), trabajador,
                           "Enviar el certificado de empresa al SEPE (Certific@2) " &
                           "en los 10 días siguientes al cese.", idOb)
                    End If
                End If

                ' Fin de contrato temporal que se acerca: hay que decidir si se
                ' carga el finiquito o se prorroga.
                If baja.HasValue AndAlso baja.Value > hoy AndAlso
                   baja.Value <= hoy.AddDays(30) Then
                    ' The notice line is added only when more than 365 days separate alta and
                    ' baja.
                    Dim mas As String =
                        If((baja.Value - alta).TotalDays > 365,
                           " Contrato de más de un año: preaviso de 15 días.", "")
                    aviso(2, "Fin de contrato próximo", baja, trabajador,
                       $"El contrato termina el {baja:dd/MM/yyyy}. Preparar " &
                       $"finiquito o prórroga.{mas}", idOb)
                End If

                ' Missing data, the modelo 145 and unpaid payrolls are checked only for contracts
                ' in force today. Each of these contracts triggers three extra queries.
                If activo Then
                    ' Datos imprescindibles para que el programa no arrastre huecos.
                    If IsDBNull(con.Item("fechanacimiento")) Then
                        aviso(3, "Faltan datos", Nothing, trabajador,
                           "Falta la fecha de nacimiento (necesaria para el IRPF).", idOb)
                    End If
                    ' ToString turns a DBNull into an empty string, so a null NSS and a blank one
                    ' both raise the notice.
                    If con.Item("NSS").ToString.Trim = "" Then
                        aviso(2, "Faltan datos", Nothing, trabajador,
                           "Falta el número de afiliación a la Seguridad Social.", idOb)
                    End If
                    If CDec(con.Item("tipoAtIT")) + CDec(con.Item("tipoAtIMS")) = 0 Then
                        aviso(2, "Faltan datos", Nothing, trabajador,
                           "El contrato no tiene tipos de AT/EP.", idOb)
                    End If
                    If con.Item("ccc").ToString.Trim = "" Then
                        aviso(3, "Faltan datos", Nothing, trabajador,
                           "El contrato no tiene código de cuenta de cotización.", idOb)
                    End If

                    ' Modelo 145 (IRPF) del año en curso.
                    If CInt(consultar(
                        "SELECT COUNT(*) FROM rrhh_obreros_irpf " &
                        "WHERE idobrero=" & idOb & " AND ejercicio=" & anio, bdEmpresaServer).Rows(0)(0)) = 0 Then
                        aviso(3, "Modelo 145", Nothing, trabajador,
                           $"No hay modelo 145 de {anio}: el IRPF se calcula " &
                           $"sin situación familiar.", idOb)
                    End If

                    ' Conceptos salariales mínimos: sin ellos no se calcula nómina.
                    If CInt(consultar(
                        "SELECT COUNT(*) FROM rrhh_contrato_conceptos " &
                        "WHERE idcontrato=" & con.Item("id"), bdEmpresaServer).Rows(0)(0)) = 0 Then
                        aviso(2, "Faltan datos", Nothing, trabajador,
                           "El contrato no tiene conceptos salariales fijos.", idOb)
                    End If

                    ' Nómina del mes anterior, si el contrato ya estaba vigente.
                    Dim mesAnt As Date = New Date(hoy.Year, hoy.Month, 1).AddMonths(-1)
                    ' The payroll is expected only if the contract started by the last day of the
                    ' previous month. For example, on 15 March that is 28 or 29 February, and an
                    ' alta on 1 March skips the check.
                    If alta <= mesAnt.AddMonths(1).AddDays(-1) AndAlso
                       CInt(consultar("SELECT COUNT(*) FROM rrhh_nominas WHERE idcontrato=" & con.Item("id") &
                                      " AND periodoAnio=" & mesAnt.Year & " AND periodoMes=" & mesAnt.Month,
                                      bdEmpresaServer).Rows(0)(0)) = 0 Then
                        aviso(1, "Nómina sin calcular", mesAnt.AddMonths(1).AddDays(-1), trabajador,
                           $"No hay nómina de {nombreMes(mesAnt.Month)} {mesAnt.Year}.", idOb)
                    End If
                End If
            Next

            ' --- IT abiertas --------------------------------------------------
            Dim tIt As DataTable = consultar(
                "SELECT i.*, " & expNombre & " AS trabajador " &
                "FROM rrhh_it_procesos i " &
                "INNER JOIN rrhh_obreros o ON o.id=i.idobrero " &
                "WHERE i.fechaAlta IS NULL", bdEmpresaServer)
            For Each it As DataRow In tIt.Rows
                Dim desde As Date = CDate(it.Item("fechaBaja"))
                ' The count includes the first day, so a baja dated today gives 1. A value of 335
                ' is 30 days before the 365-day mark.
                Dim dias As Integer = CInt((hoy - desde).TotalDays) + 1
                Dim detalleIt As String = $"En IT desde el {desde:dd/MM/yyyy} ({dias} días)."
                Dim prioIt As Integer = 3
                If dias >= 335 Then
                    detalleIt &= " Se acerca a los 365 días: a partir de " &
                                 "ahí la gestiona el INSS (fin del pago delegado)."
                    prioIt = 1
                End If
                ' desde plus 364 days is the 365th day of the leave.
                aviso(prioIt, "Incapacidad temporal abierta", desde.AddDays(364),
                   it.Item("trabajador").ToString.Trim, detalleIt, CInt(it.Item("idobrero")))
            Next
        Catch ex As Exception
            ' The worker id defaults to 0, so double-clicking this row opens nothing.
            aviso(1, "Error", Nothing, "",
               "No se han podido revisar los datos: " & ex.Message)
        End Try

        ' --- Plazos mensuales y anuales ------------------------------------
        Dim mesAnterior As Date = New Date(hoy.Year, hoy.Month, 1).AddMonths(-1)
        ' The date is the last weekday of the current month. When the month ends on a Sunday, it
        ' moves back to the Friday.
        aviso(2, "Seguros sociales", ultimoDiaHabil(New Date(hoy.Year, hoy.Month, 1).AddMonths(1).AddDays(-1)), "",
           $"Ingreso de las cotizaciones de {nombreMes(mesAnterior.Month)} " &
           "(Sistema de Liquidación Directa) hasta el último día hábil del mes.")
        aviso(3, "Partes de IT", Nothing, "",
           "Los partes médicos de baja, confirmación y alta se reciben por vía " &
           "telemática; el empresario comunica los datos complementarios en 3 días hábiles.")

        ' Every date here uses the current year. In January the 111 and 190 deadlines fall this
        ' year but cover the previous one.
        Select Case hoy.Month
            Case 1
                aviso(2, "Modelo 111 (4T)", New Date(anio, 1, 20), "",
                   "Retenciones del cuarto trimestre del año anterior.")
                aviso(2, "Modelo 190", New Date(anio, 1, 31), "",
                   "Resumen anual de retenciones e ingresos a cuenta del año anterior.")
                aviso(3, "Certificados de retenciones", New Date(anio, 1, 31), "",
                   "Entregar a los trabajadores el certificado de retenciones del año anterior.")
            Case 4, 7, 10
                aviso(2, "Modelo 111", New Date(anio, hoy.Month, 20), "",
                   "Retenciones del trimestre anterior (mensual si la empresa es gran empresa).")
            Case 12
                aviso(3, "Modelo 145", New Date(anio, 12, 31), "",
                   "Pedir a los trabajadores el modelo 145 para el año siguiente si " &
                   "cambian sus datos. Crear los parámetros laborales del año nuevo.")
        End Select

        ' Ordena por urgencia y después por fecha.
        tabla.DefaultView.Sort = "prioridad ASC, fecha ASC"
    End Sub

    ' -----------------------------------------------------------------------
    '      REGLAS DE FECHAS LEGALES
    ' -----------------------------------------------------------------------
    Private Shared Function esHabil(d As Date) As Boolean
        ' A working day here means Monday to Friday, and no holiday calendar is applied.
        Return d.DayOfWeek <> DayOfWeek.Saturday AndAlso d.DayOfWeek <> DayOfWeek.Sunday
    End Function

    Private Shared Function sumarDiasHabiles(desde As Date, dias As Integer) As Date
        Dim d As Date = desde
        Dim n As Integer = 0
        ' With dias = 0 the start date comes back unchanged.
        While n < dias
            d = d.AddDays(1)
            If esHabil(d) Then n += 1
        End While
        Return d
    End Function

    Private Shared Function ultimoDiaHabil(d As Date) As Date
        ' This moves back at most two days, because only weekends are skipped.
        While Not esHabil(d)
            d = d.AddDays(-1)
        End While
        Return d
    End Function

    ' -----------------------------------------------------------------------
    '      APERTURA DEL TRABAJADOR
    ' -----------------------------------------------------------------------
    Private Sub abrirTrabajador(fila As Integer)
        ' A double-click on the column header arrives with row index -1.
        If fila < 0 Then Return
        ' The row is read through its bound DataRowView, so the sorted display order still maps to
        ' the right data.
        Dim row As DataRowView = TryCast(rejilla.Rows(fila).DataBoundItem, DataRowView)
        If row Is Nothing OrElse CInt(row("idobrero")) = 0 Then Return
        Using f As New frmContratosLaborales(CInt(row("idobrero")))
            f.ShowDialog(Me)
        End Using
        ' The list is rebuilt after the dialog closes because communications are marked as done
        ' inside the contracts form.
        cargar()
    End Sub

End Class
