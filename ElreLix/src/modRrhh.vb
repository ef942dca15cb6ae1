''' <summary>
''' Builds report documents for worker lists, payroll lists, payroll receipts and one worker's work
''' days, then either prints them or exports them as PDF to a given path. Each listing binds a
''' caller-supplied DataTable and adds the company logo, plus the name and CIF shown on
''' frmPrincipal; payroll reports also get the date range and its year. The work-day report runs its
''' own query on rrhh_jornadas through documentoJornadasTrabajador. The listings read the logo from
''' one fixed temp file, which the remote branch downloads over before each report.
''' </summary>
Module modRrhh
#Region "Variables Generales"
    ''' <summary>
    ''' Built once for the module with no printer chosen, so its PrinterName reports the system
    ''' default printer; every print path copies that name into the report.
    ''' </summary>
    Dim impresorapredeterminada As New System.Drawing.Printing.PrinterSettings
#End Region

#Region "Listados"
    ''' <summary>
    ''' Prints the worker list, binding tabla unchanged as the report's data.
    ''' </summary>
    Friend Sub listadoObrerosPrint(ByVal tabla As DataTable)
        Dim docu As New rptListadoObreros
        docu.SetDataSource(tabla)

        'Busca si tiene el logo de la empresa
        Dim archivo As String = My.Computer.FileSystem.SpecialDirectories.Temp + "\logo"
        ' Select Case True runs only the first case whose flag is True. When
        ' PERMISO_CONEXION_LOCAL is set, nothing is downloaded even if PERMISO_CONEXION_REMOTA is
        ' also set, and whatever file already sits at archivo is used.
        Select Case True
            Case PERMISO_CONEXION_LOCAL
            Case PERMISO_CONEXION_REMOTA
                Dim cliente As New System.Net.WebClient
                Dim url As String = RWCONTROL("webservice") & "/archivo/emp_" & IDEMPRESAACTIVA & "/logo"
                ' DownloadFile overwrites archivo; if the request throws, the exception leaves the
                ' method before anything is printed.
                cliente.DownloadFile(url, archivo)
                cliente.Dispose()
        End Select
        ' Both branches give the img parameter a value, with an empty string when no logo file is
        ' present.
        If System.IO.File.Exists(archivo) Then
            docu.SetParameterValue("img", archivo)
        Else
            docu.SetParameterValue("img", "")
        End If

        ' Name and CIF are whatever frmPrincipal's labels show at the moment of the call.
        docu.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        docu.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)

        docu.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' One copy, not collated, page range 0 to 0, which the report engine reads as all pages.
        docu.PrintToPrinter(1, False, 0, 0)
        docu.Close()
    End Sub

    ''' <summary>
    ''' Same data, logo and parameters as listadoObrerosPrint, but written as a PDF file at ruta
    ''' instead of printed.
    ''' </summary>
    Friend Sub listadoObrerosPdf(ByVal tabla As DataTable, ByVal ruta As String)
        Dim opcdfDestino As New InformesCrystal.DiskFileDestinationOptions
        Dim opcPdfFormato As New InformesCrystal.PdfRtfWordFormatOptions

        Dim docu As New rptListadoObreros
        docu.SetDataSource(tabla)

        'Busca si tiene el logo de la empresa
        Dim archivo As String = My.Computer.FileSystem.SpecialDirectories.Temp + "\logo"
        Select Case True
            Case PERMISO_CONEXION_LOCAL
            Case PERMISO_CONEXION_REMOTA
                Dim cliente As New System.Net.WebClient
                Dim url As String = RWCONTROL("webservice") & "/archivo/emp_" & IDEMPRESAACTIVA & "/logo"
                cliente.DownloadFile(url, archivo)
                cliente.Dispose()
        End Select
        If System.IO.File.Exists(archivo) Then
            docu.SetParameterValue("img", archivo)
        Else
            docu.SetParameterValue("img", "")
        End If

        docu.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        docu.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)

        ' Destination file, format and destination type must all be set on ExportOptions before
        ' Export runs; ruta is used unchanged as the file name.
        opcdfDestino.DiskFileName = ruta
        With docu.ExportOptions
            .DestinationOptions = opcdfDestino
            .ExportFormatType = ElreLix.InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = ElreLix.InformesCrystal.ExportDestinationType.DiskFile
        End With
        docu.Export()
        docu.Close()
    End Sub

#Region "Nominas"
    ''' <summary>
    ''' Prints the payroll list; fechaDesde and fechaHasta reach the report as the given text, and
    ''' fechaDesde is also parsed for the year.
    ''' </summary>
    Friend Sub listadoNominasPrint(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String)
        Dim docu As New rptListadoNominas
        docu.SetDataSource(tabla)

        'Busca si tiene el logo de la empresa
        Dim archivo As String = My.Computer.FileSystem.SpecialDirectories.Temp + "\logo"
        Select Case True
            Case PERMISO_CONEXION_LOCAL
            Case PERMISO_CONEXION_REMOTA
                Dim cliente As New System.Net.WebClient
                Dim url As String = RWCONTROL("webservice") & "/archivo/emp_" & IDEMPRESAACTIVA & "/logo"
                cliente.DownloadFile(url, archivo)
                cliente.Dispose()
        End Select
        If System.IO.File.Exists(archivo) Then
            docu.SetParameterValue("img", archivo)
        Else
            docu.SetParameterValue("img", "")
        End If

        docu.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        docu.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        docu.SetParameterValue("prmFechaDesde", fechaDesde)
        docu.SetParameterValue("prmFechaHasta", fechaHasta)

        ' CDate parses fechaDesde with the current culture and Format keeps its four-digit year,
        ' so prmEjercicio follows fechaDesde alone. Text that is not a date throws
        ' InvalidCastException before printing.
        docu.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        docu.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        docu.PrintToPrinter(1, False, 0, 0)
        docu.Close()
    End Sub

    ''' <summary>
    ''' PDF counterpart of listadoNominasPrint with the same parameters, exported to ruta.
    ''' </summary>
    Friend Sub listadoNominasPdf(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal ruta As String)
        Dim opcdfDestino As New InformesCrystal.DiskFileDestinationOptions
        Dim opcPdfFormato As New InformesCrystal.PdfRtfWordFormatOptions

        Dim docu As New rptListadoNominas
        docu.SetDataSource(tabla)

        'Busca si tiene el logo de la empresa
        Dim archivo As String = My.Computer.FileSystem.SpecialDirectories.Temp + "\logo"
        Select Case True
            Case PERMISO_CONEXION_LOCAL
            Case PERMISO_CONEXION_REMOTA
                Dim cliente As New System.Net.WebClient
                Dim url As String = RWCONTROL("webservice") & "/archivo/emp_" & IDEMPRESAACTIVA & "/logo"
                cliente.DownloadFile(url, archivo)
                cliente.Dispose()
        End Select
        If System.IO.File.Exists(archivo) Then
            docu.SetParameterValue("img", archivo)
        Else
            docu.SetParameterValue("img", "")
        End If

        docu.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        docu.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        docu.SetParameterValue("prmFechaDesde", fechaDesde)
        docu.SetParameterValue("prmFechaHasta", fechaHasta)

        docu.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))


        opcdfDestino.DiskFileName = ruta
        With docu.ExportOptions
            .DestinationOptions = opcdfDestino
            .ExportFormatType = ElreLix.InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = ElreLix.InformesCrystal.ExportDestinationType.DiskFile
        End With
        docu.Export()
        docu.Close()
    End Sub

    ''' <summary>
    ''' Apart from using rptListadoRecibosNominas, this matches listadoNominasPrint step for step,
    ''' including the logo lookup and the year taken from fechaDesde.
    ''' </summary>
    Friend Sub listadoRecibosPrint(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String)
        Dim docu As New rptListadoRecibosNominas
        docu.SetDataSource(tabla)

        'Busca si tiene el logo de la empresa
        Dim archivo As String = My.Computer.FileSystem.SpecialDirectories.Temp + "\logo"
        Select Case True
            Case PERMISO_CONEXION_LOCAL
            Case PERMISO_CONEXION_REMOTA
                Dim cliente As New System.Net.WebClient
                Dim url As String = RWCONTROL("webservice") & "/archivo/emp_" & IDEMPRESAACTIVA & "/logo"
                cliente.DownloadFile(url, archivo)
                cliente.Dispose()
        End Select
        If System.IO.File.Exists(archivo) Then
            docu.SetParameterValue("img", archivo)
        Else
            docu.SetParameterValue("img", "")
        End If

        docu.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        docu.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        docu.SetParameterValue("prmFechaDesde", fechaDesde)
        docu.SetParameterValue("prmFechaHasta", fechaHasta)

        docu.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        docu.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        docu.PrintToPrinter(1, False, 0, 0)
        docu.Close()
    End Sub

    ''' <summary>
    ''' PDF export of the receipts list to ruta, matching listadoNominasPdf except for the report
    ''' class.
    ''' </summary>
    Friend Sub listadoRecibosPdf(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal ruta As String)
        Dim opcdfDestino As New InformesCrystal.DiskFileDestinationOptions
        Dim opcPdfFormato As New InformesCrystal.PdfRtfWordFormatOptions

        Dim docu As New rptListadoRecibosNominas
        docu.SetDataSource(tabla)

        'Busca si tiene el logo de la empresa
        Dim archivo As String = My.Computer.FileSystem.SpecialDirectories.Temp + "\logo"
        Select Case True
            Case PERMISO_CONEXION_LOCAL
            Case PERMISO_CONEXION_REMOTA
                Dim cliente As New System.Net.WebClient
                Dim url As String = RWCONTROL("webservice") & "/archivo/emp_" & IDEMPRESAACTIVA & "/logo"
                cliente.DownloadFile(url, archivo)
                cliente.Dispose()
        End Select
        If System.IO.File.Exists(archivo) Then
            docu.SetParameterValue("img", archivo)
        Else
            docu.SetParameterValue("img", "")
        End If

        docu.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        docu.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        docu.SetParameterValue("prmFechaDesde", fechaDesde)
        docu.SetParameterValue("prmFechaHasta", fechaHasta)

        docu.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))


        opcdfDestino.DiskFileName = ruta
        With docu.ExportOptions
            .DestinationOptions = opcdfDestino
            .ExportFormatType = ElreLix.InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = ElreLix.InformesCrystal.ExportDestinationType.DiskFile
        End With
        docu.Export()
        docu.Close()
    End Sub

#End Region

#End Region

#Region "Jornadas"
    ''' <summary>
    ''' The query and every report parameter come from documentoJornadasTrabajador, so this method
    ''' only sets the printer, prints and closes.
    ''' </summary>
    Friend Sub imprimirJornadasTrabajador(ByVal idTrabajador As Integer, ByVal trabajador As String,
                                            ByVal fechaDesde As String, ByVal fechaHasta As String)

        Dim doc = documentoJornadasTrabajador(idTrabajador, trabajador, fechaDesde, fechaHasta)
        doc.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        doc.PrintToPrinter(1, False, 0, 0)
        doc.Close()
    End Sub

    ''' <summary>
    ''' Exports the same document as imprimirJornadasTrabajador as a PDF at ruta.
    ''' </summary>
    Friend Sub pdfJornadasTrabajador(ByVal idTrabajador As Integer, ByVal trabajador As String,
                                     ByVal fechaDesde As String, ByVal fechaHasta As String,
                                     ByVal ruta As String)

        Dim opcdfDestino As New InformesCrystal.DiskFileDestinationOptions
        Dim opcPdfFormato As New InformesCrystal.PdfRtfWordFormatOptions
        Dim doc = documentoJornadasTrabajador(idTrabajador, trabajador, fechaDesde, fechaHasta)
        opcdfDestino.DiskFileName = ruta
        With doc.ExportOptions
            .DestinationOptions = opcdfDestino
            .ExportFormatType = ElreLix.InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = ElreLix.InformesCrystal.ExportDestinationType.DiskFile
        End With
        doc.Export()
        doc.Close()
    End Sub


#Region "Funciones auxiliares"
    ''' <summary>
    ''' Loads the worker's rows between the two dates, adds a readable duration and binds them to
    ''' rptJornadas with the header parameters. The document is returned still open, so each caller
    ''' closes it after printing or exporting. Because it is returned As Object, callers reach
    ''' PrintOptions and ExportOptions through late binding.
    ''' </summary>
    Private Function documentoJornadasTrabajador(ByVal idTrabajador As Integer, ByVal trabajador As String,
                                                  ByVal fechaDesde As String, ByVal fechaHasta As String) As Object

        Dim dTabla As DataTable
        ' Duration is worked out in SQL from the seconds between horaFin and horaInicio. For
        ' example, 08:00 to 13:45 is 20700 seconds; FLOOR(20700/3600) gives 5 and
        ' MOD(20700,3600)/60 gives 45, so the text is "5 horas y 45 minutos". A row missing either
        ' time shows 'Sin horario'. BETWEEN includes both end dates, and rows come sorted by
        ' fecha.
        dTabla = consultar("SELECT
            fecha,
            horaInicio,
            horaFin,
            CASE
                WHEN horaInicio IS NULL OR horaFin IS NULL THEN 'Sin horario'
                ELSE CONCAT(
                    FLOOR(TIME_TO_SEC(TIMEDIFF(horaFin, horaInicio)) / 3600),
                    ' horas y ',
                    FLOOR(
                        MOD(
                            TIME_TO_SEC(TIMEDIFF(horaFin, horaInicio)),
                            3600
                        ) / 60
                    ),
                    ' minutos'
                )
            END AS duracion
            FROM rrhh_jornadas
            WHERE idobrero = " & idTrabajador & "
            AND fecha BETWEEN '" & textoSql(fechaDesde) & "' AND '" & textoSql(fechaHasta) & "'
            ORDER BY fecha", bdEmpresaServer)

        Dim docu As New rptJornadas
        docu.SetDataSource(dTabla)

        ' Unlike the listings above, the logo comes from obtenerLogo rather than from the
        ' temp-file download.
        docu.SetParameterValue("img", obtenerLogo(0))
        docu.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        docu.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        docu.SetParameterValue("prmFechaDesde", fechaDesde)
        docu.SetParameterValue("prmFechaHasta", fechaHasta)
        ' fechaDesde must also parse with CDate here, even though the query already ran with the
        ' raw text.
        docu.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        docu.SetParameterValue("prmTrabajador", trabajador)
        Return docu
    End Function

    ''' <summary>
    ''' Escapes a value for a quoted MySQL string literal through MySqlHelper.EscapeString. Nothing
    ''' returns an empty string instead of being passed on.
    ''' </summary>
    Private Function textoSql(ByVal valor As String) As String
        If valor Is Nothing Then Return ""
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(valor)
    End Function
#End Region
#End Region
End Module
