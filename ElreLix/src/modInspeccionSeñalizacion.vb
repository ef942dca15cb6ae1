' Builds the signage inspection report for one inspection id and either sends it to the default
' printer or writes it as a PDF file. Both routines take the same path. They load the company row
' from bdComunServer, and from bdEmpresaServer they load the inspection joined with its client
' premises and its checklist lines. They then bind the lines as the report's data source, fill the
' header parameters, output the report and close it in a Finally block. The company id is read
' from frmPrincipal.lbId, so that label must hold a numeric id before either routine runs.
Imports System.Drawing.Printing
Imports Spire.Pdf
Imports ElreLix.InformesCrystal

Module modInspeccionSeñalizacion

    ''' <summary>
    ''' Its PrinterName is never set in this module, so it reports the system default printer, which
    ''' is where imprimirInforme sends the paper copy.
    ''' </summary>
    Dim impresorapredeterminada As New PrinterSettings()

    ''' <summary>
    ''' Prints a single report for the extintor_inspeccionsenalizacion row given by id; the three
    ''' queries run before the Try, so a failure there escapes before any report object exists.
    ''' </summary>
    Friend Sub imprimirInforme(ByVal id As Integer)

        Dim dr, drLocal As DataRow
        Dim dtPartidas As DataTable
        ' Rows(0) throws IndexOutOfRangeException when no company or inspection row matches, and
        ' Integer.Parse throws when the label text is not numeric.
        dr = consultar("SELECT * FROM empresas WHERE id=" & Integer.Parse(frmPrincipal.lbId.Text) & "", bdComunServer).Rows(0)
        drLocal = consultar("SELECT * FROM extintor_inspeccionsenalizacion JOIN ing_clientes_locales ON extintor_inspeccionsenalizacion.idclientelocal=ing_clientes_locales.id WHERE extintor_inspeccionsenalizacion.id=" & id & " ", bdEmpresaServer).Rows(0)

        ' Each checklist line carries its configured periodicidad and concepto plus the si, na and
        ' no marks; an inspection with no lines yields an empty table rather than an error.
        dtPartidas = consultar("SELECT extintor_conf_informeinspeccionpartidas.periodicidad, extintor_conf_informeinspeccionpartidas.concepto, extintor_inspeccionsenalizacionpartidas.si, extintor_inspeccionsenalizacionpartidas.na, extintor_inspeccionsenalizacionpartidas.no FROM extintor_inspeccionsenalizacionpartidas JOIN extintor_conf_informeinspeccionpartidas ON extintor_inspeccionsenalizacionpartidas.idinformeinspeccionpartidas=extintor_conf_informeinspeccionpartidas.id WHERE extintor_inspeccionsenalizacionpartidas.idinspeccionsenalizacion=" & id & "", bdEmpresaServer)

        Dim informeInspeccionSeñalizacion As New rptInspeccionSeñalizacion
        ' The Finally closes the report whatever fails while it is being filled or printed.
        Try

        informeInspeccionSeñalizacion.SetDataSource(dtPartidas)

        ' The logo is chosen from the premises' idactividad, not from the company row.
        informeInspeccionSeñalizacion.SetParameterValue("img", obtenerLogo(drLocal("idactividad")))

        ' Assigning the cif column to a String throws if that column is DBNull.
        Dim cif As String = dr("cif")
        Dim localizacion As String
        Dim direccionEmpresa As String
        ' Any error while reading reg_industrial, such as the column not existing, is swallowed
        ' and leaves cif as the bare CIF.
        Try
            cif = cif & " / Nº Registro Industrial: " & dr("reg_industrial")
        Catch ex As Exception
        End Try
        informeInspeccionSeñalizacion.SetParameterValue("prmNombreEmpresa", dr("nombre"))
        informeInspeccionSeñalizacion.SetParameterValue("prmCifEmpresa", cif)
        ' A null date becomes an empty string, so each of the four date parameters always receives
        ' a value.
        If Not IsDBNull(drLocal("fechamarcha")) Then informeInspeccionSeñalizacion.SetParameterValue("prmFechaMarcha", drLocal("fechamarcha")) Else informeInspeccionSeñalizacion.SetParameterValue("prmFechaMarcha", "")
        If Not IsDBNull(drLocal("fecharevision")) Then informeInspeccionSeñalizacion.SetParameterValue("prmFechaRevision", drLocal("fecharevision")) Else informeInspeccionSeñalizacion.SetParameterValue("prmFechaRevision", "")
        If Not IsDBNull(drLocal("fecharevisionanual")) Then informeInspeccionSeñalizacion.SetParameterValue("prmFechaRevisionAnual", drLocal("fecharevisionanual")) Else informeInspeccionSeñalizacion.SetParameterValue("prmFechaRevisionAnual", "")
        If Not IsDBNull(drLocal("fecharevisiontrimestral")) Then informeInspeccionSeñalizacion.SetParameterValue("prmFechaRevisionTrimestral", drLocal("fecharevisiontrimestral")) Else informeInspeccionSeñalizacion.SetParameterValue("prmFechaRevisionTrimestral", "")

        ' Optional parts are added with their own separators, e.g. nombrecomercial "Bar X", via
        ' "C/", direccion "Sol", numero "5", piso "2", puerta "B", codigopostal "28001", poblacion
        ' "Madrid", provincia "Madrid", pais "ESPAÑA" gives "Bar X - C/ Sol, 5 - 2B - 28001 Madrid
        ' (Madrid)".
        localizacion = ""
        localizacion = localizacion & drLocal("nombrecomercial")
        If drLocal("via") <> "" Then
            localizacion = localizacion & " - " & drLocal("via")
        End If
        If drLocal("direccion") <> "" Then
            localizacion = localizacion & " " & drLocal("direccion")
        End If
        If drLocal("numero") <> "" Then
            localizacion = localizacion & ", " & drLocal("numero")
        End If
        If drLocal("escalera") <> "" Then
            localizacion = localizacion & " Esc:" & drLocal("escalera")
        End If
        If drLocal("piso") <> "" Then
            localizacion = localizacion & " - " & drLocal("piso")
        End If
        ' The door has no separator of its own, so it is glued onto the floor, e.g. "2" and "B"
        ' become "2B".
        If drLocal("puerta") <> "" Then
            localizacion = localizacion & drLocal("puerta")
        End If
        If drLocal("codigopostal") <> "" Then
            localizacion = localizacion & " - " & drLocal("codigopostal")
        End If
        If drLocal("poblacion") <> "" Then
            localizacion = localizacion & " " & drLocal("poblacion")
        End If
        If drLocal("provincia") <> "" Then
            localizacion = localizacion & " (" & drLocal("provincia") & ")"
        End If
        ' The country is shown only when it is set and differs from ESPAÑA.
        If drLocal("pais") <> "" And drLocal("pais") <> "ESPAÑA" Then
            localizacion = localizacion & " " & drLocal("pais")
        End If

        informeInspeccionSeñalizacion.SetParameterValue("prmLocalizacionInstalacion", localizacion)

        informeInspeccionSeñalizacion.SetParameterValue("prmObservaciones", drLocal("observaciones"))

        ' Each non-empty part is followed by a space, so the result ends in a space. For example,
        ' via "C/", direccion "Sol", numero "5", codigopostal "28001", poblacion "Madrid" and
        ' telefono "900" give "C/ Sol 5 - 28001 Madrid - Tefl.: 900 ". Unlike the premises
        ' location, the country is always added here when present.
        direccionEmpresa = ""
        If dr("via") <> "" Then direccionEmpresa = direccionEmpresa & dr("via") & " "
        If dr("direccion") <> "" Then direccionEmpresa = direccionEmpresa & dr("direccion") & " "
        If dr("numero") <> "" Then direccionEmpresa = direccionEmpresa & dr("numero") & " "
        If dr("escalera") <> "" Then direccionEmpresa = direccionEmpresa & dr("escalera") & " "
        If dr("piso") <> "" Then direccionEmpresa = direccionEmpresa & dr("piso") & " "
        If dr("puerta") <> "" Then direccionEmpresa = direccionEmpresa & dr("puerta") & " "
        If dr("codigopostal") <> "" Then direccionEmpresa = direccionEmpresa & "- " & dr("codigopostal") & " "
        If dr("poblacion") <> "" Then direccionEmpresa = direccionEmpresa & dr("poblacion") & " "
        If dr("provincia") <> "" Then direccionEmpresa = direccionEmpresa & "(" & dr("provincia") & ") "
        If dr("pais") <> "" Then direccionEmpresa = direccionEmpresa & dr("pais") & " "
        If dr("telefono") <> "" Then direccionEmpresa = direccionEmpresa & "- Tefl.: " & dr("telefono") & " "
        If dr("telefono2") <> "" Then direccionEmpresa = direccionEmpresa & "- " & dr("telefono2") & " "
        If dr("fax") <> "" Then direccionEmpresa = direccionEmpresa & "- Fax: " & dr("fax") & " "
        If dr("email") <> "" Then direccionEmpresa = direccionEmpresa & "- Email: " & dr("email") & " "

        informeInspeccionSeñalizacion.SetParameterValue("prmDireccionEmpresa", direccionEmpresa)

        ' The printer is assigned just before printing, so the job goes to the printer held by
        ' impresorapredeterminada.
        informeInspeccionSeñalizacion.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        informeInspeccionSeñalizacion.PrintToPrinter(1, False, 0, 0)
        Finally
        informeInspeccionSeñalizacion.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Produces the same report as imprimirInforme but exports it to the file path ruta. The id
    ''' arrives as text and is parsed first, so non-numeric input throws FormatException before any
    ''' query runs.
    ''' </summary>
    Friend Sub imprimirInformePdf(ByVal id As String, ByVal ruta As String)

        Dim drEmpresa, drLocal As DataRow
        Dim dtPartidas As DataTable
        Dim disDestination As New DiskFileDestinationOptions
        Dim pdfdestination As New PdfRtfWordFormatOptions
        Dim idInspeccion As Integer = Integer.Parse(id)

        ' As in the printing routine, a missing company or inspection row makes Rows(0) throw
        ' before the report is created.
        drEmpresa = consultar("SELECT * FROM empresas WHERE id=" & Integer.Parse(frmPrincipal.lbId.Text) & "", bdComunServer).Rows(0)
        drLocal = consultar("SELECT * FROM extintor_inspeccionsenalizacion JOIN ing_clientes_locales ON extintor_inspeccionsenalizacion.idclientelocal=ing_clientes_locales.id WHERE extintor_inspeccionsenalizacion.id=" & idInspeccion & " ", bdEmpresaServer).Rows(0)

        dtPartidas = consultar("SELECT extintor_conf_informeinspeccionpartidas.periodicidad, extintor_conf_informeinspeccionpartidas.concepto, extintor_inspeccionsenalizacionpartidas.si, extintor_inspeccionsenalizacionpartidas.na, extintor_inspeccionsenalizacionpartidas.no FROM extintor_inspeccionsenalizacionpartidas JOIN extintor_conf_informeinspeccionpartidas ON extintor_inspeccionsenalizacionpartidas.idinformeinspeccionpartidas=extintor_conf_informeinspeccionpartidas.id WHERE extintor_inspeccionsenalizacionpartidas.idinspeccionsenalizacion=" & idInspeccion & "", bdEmpresaServer)

        Dim informeInspeccionSeñalizacion As New rptInspeccionSeñalizacion
        Try

        informeInspeccionSeñalizacion.SetDataSource(dtPartidas)

        informeInspeccionSeñalizacion.SetParameterValue("img", obtenerLogo(drLocal("idactividad")))

        ' A DBNull cif makes this String assignment throw.
        Dim cif As String = drEmpresa("cif")
        Dim localizacion As String
        Dim direccionEmpresa As String

        ' Errors reading reg_industrial are swallowed here too, and cif keeps only the CIF.
        Try
            cif = cif & " / Nº Registro Industrial: " & drEmpresa("reg_industrial")
        Catch ex As Exception
        End Try

        informeInspeccionSeñalizacion.SetParameterValue("prmNombreEmpresa", drEmpresa("nombre"))
        informeInspeccionSeñalizacion.SetParameterValue("prmCifEmpresa", cif)
        ' The dates are passed exactly as read from the row, without the empty-string substitution
        ' used by imprimirInforme.
        informeInspeccionSeñalizacion.SetParameterValue("prmFechaMarcha", drLocal("fechamarcha"))
        informeInspeccionSeñalizacion.SetParameterValue("prmFechaRevision", drLocal("fecharevision"))
        informeInspeccionSeñalizacion.SetParameterValue("prmFechaRevisionAnual", drLocal("fecharevisionanual"))
        informeInspeccionSeñalizacion.SetParameterValue("prmFechaRevisionTrimestral", drLocal("fecharevisiontrimestral"))

        ' The premises location is assembled with the same rules and separators as in
        ' imprimirInforme.
        localizacion = ""
        localizacion = localizacion & drLocal("nombrecomercial")
        If drLocal("via") <> "" Then
            localizacion = localizacion & " - " & drLocal("via")
        End If
        If drLocal("direccion") <> "" Then
            localizacion = localizacion & " " & drLocal("direccion")
        End If
        If drLocal("numero") <> "" Then
            localizacion = localizacion & ", " & drLocal("numero")
        End If
        If drLocal("escalera") <> "" Then
            localizacion = localizacion & " Esc:" & drLocal("escalera")
        End If
        If drLocal("piso") <> "" Then
            localizacion = localizacion & " - " & drLocal("piso")
        End If
        If drLocal("puerta") <> "" Then
            localizacion = localizacion & drLocal("puerta")
        End If
        If drLocal("codigopostal") <> "" Then
            localizacion = localizacion & " - " & drLocal("codigopostal")
        End If
        If drLocal("poblacion") <> "" Then
            localizacion = localizacion & " " & drLocal("poblacion")
        End If
        If drLocal("provincia") <> "" Then
            localizacion = localizacion & " (" & drLocal("provincia") & ")"
        End If
        If drLocal("pais") <> "" And drLocal("pais") <> "ESPAÑA" Then
            localizacion = localizacion & " " & drLocal("pais")
        End If

        informeInspeccionSeñalizacion.SetParameterValue("prmLocalizacionInstalacion", localizacion)

        informeInspeccionSeñalizacion.SetParameterValue("prmObservaciones", drLocal("observaciones"))

        ' The company address follows the same part-by-part concatenation, including the trailing
        ' space.
        direccionEmpresa = ""
        If drEmpresa("via") <> "" Then direccionEmpresa = direccionEmpresa & drEmpresa("via") & " "
        If drEmpresa("direccion") <> "" Then direccionEmpresa = direccionEmpresa & drEmpresa("direccion") & " "
        If drEmpresa("numero") <> "" Then direccionEmpresa = direccionEmpresa & drEmpresa("numero") & " "
        If drEmpresa("escalera") <> "" Then direccionEmpresa = direccionEmpresa & drEmpresa("escalera") & " "
        If drEmpresa("piso") <> "" Then direccionEmpresa = direccionEmpresa & drEmpresa("piso") & " "
        If drEmpresa("puerta") <> "" Then direccionEmpresa = direccionEmpresa & drEmpresa("puerta") & " "
        If drEmpresa("codigopostal") <> "" Then direccionEmpresa = direccionEmpresa & "- " & drEmpresa("codigopostal") & " "
        If drEmpresa("poblacion") <> "" Then direccionEmpresa = direccionEmpresa & drEmpresa("poblacion") & " "
        If drEmpresa("provincia") <> "" Then direccionEmpresa = direccionEmpresa & "(" & drEmpresa("provincia") & ") "
        If drEmpresa("pais") <> "" Then direccionEmpresa = direccionEmpresa & drEmpresa("pais") & " "
        If drEmpresa("telefono") <> "" Then direccionEmpresa = direccionEmpresa & "- Tefl.: " & drEmpresa("telefono") & " "
        If drEmpresa("telefono2") <> "" Then direccionEmpresa = direccionEmpresa & "- " & drEmpresa("telefono2") & " "
        If drEmpresa("fax") <> "" Then direccionEmpresa = direccionEmpresa & "- Fax: " & drEmpresa("fax") & " "
        If drEmpresa("email") <> "" Then direccionEmpresa = direccionEmpresa & "- Email: " & drEmpresa("email") & " "

        informeInspeccionSeñalizacion.SetParameterValue("prmDireccionEmpresa", direccionEmpresa)

        ' ruta is the full output file path; the destination, the PDF format and the disk
        ' destination type are all set on ExportOptions before Export runs.
        disDestination.DiskFileName = ruta
        With informeInspeccionSeñalizacion.ExportOptions
            .DestinationOptions = disDestination
            .ExportFormatType = ElreLix.InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = ElreLix.InformesCrystal.ExportDestinationType.DiskFile
        End With
        informeInspeccionSeñalizacion.Export()
        Finally
        ' The report is closed even when the export throws.
        informeInspeccionSeñalizacion.Close()
        End Try

    End Sub

End Module
