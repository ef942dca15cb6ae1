' Builds two Crystal Reports documents, a listing of work orders over a date range and a single
' work order, and sends each either to the default printer or to a PDF file. The PDF variants
' share one branch on accion: "Guardar" exports to the caller's path, and "Abrir" moves the file
' into the user's temp folder, exports there and opens it with the shell's associated viewer. The
' single work-order methods read three rows in a fixed order: the company by the id shown on the
' main form, then the work order, then the local named by the order's idclientelocal. The company
' address and the local's address lines are built from those rows, so the print and PDF variants
' must be kept in step.
Imports ElreLix.InformesCrystal

Partial Module modIngresos

    ''' <summary>
    ''' A PrinterSettings created without setting PrinterName reports the system default printer, so
    ''' both printing methods send their output there rather than asking the user.
    ''' </summary>
    Dim impresorapredeterminada As New Printing.PrinterSettings
    ''' <summary>
    ''' accion is matched exactly against "Guardar" and "Abrir". Any other value exports nothing and
    ''' only closes the report. With "Guardar", ruta is used as the full output path. With "Abrir",
    ''' only its file name is kept.
    ''' </summary>
    Friend Sub listadopartestrabajoPdf(tabla As DataTable, fechaDesde As String, fechaHasta As String, ruta As String, accion As String)
        Dim dop As New DiskFileDestinationOptions
        Dim pdo As New PdfRtfWordFormatOptions
        Dim informe As New rptListadoPartesTrabajo

        ' The table becomes the report's data source before any parameters are set. Its columns
        ' must match the fields rptListadoPartesTrabajo expects.
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", obtenerLogo(0))

        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        ' The fiscal year is taken from the start date only, so a range that crosses into a new
        ' year still shows the first year. fechaDesde must be a date that CDate can parse in the
        ' current culture, or this line throws before anything is exported.
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        Select Case accion
            Case "Guardar"
                dop.DiskFileName = ruta
                With informe.ExportOptions
                    .DestinationOptions = dop
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With
                ' This export is not inside the Try below, so a failure when saving to a chosen
                ' path goes straight to the caller and the report is not closed.
                informe.Export()
            Case "Abrir"
                ' The PDF always lands in the temp folder. An empty ruta gives Temp\informe.pdf,
                ' and "C:\x\parte.pdf" gives Temp\parte.pdf. Opening the same name twice
                ' overwrites the earlier file, which fails while a viewer still holds it.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileName(ruta)
                End If
                Try
                    dop.DiskFileName = ruta
                    With informe.ExportOptions
                        .DestinationOptions = dop
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    informe.Export()
                Catch ex As Exception
                    ' Every export error in this branch is reported as a file still open
                    ' elsewhere. The report is closed here because Exit Sub skips the Close at the
                    ' end, and the viewer is never launched.
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", MsgBoxStyle.Information, "Aviso")
                    informe.Close()
                    Exit Sub
                End Try
                ' UseShellExecute lets Windows open the .pdf with whatever program is associated
                ' with that extension. Dispose only frees this Process object and does not wait
                ' for or close the viewer.
                Dim visor As New Process
                With visor
                    .StartInfo.CreateNoWindow = False
                    .StartInfo.FileName = ruta
                    .StartInfo.UseShellExecute = True
                    .Start()
                End With
                visor.Dispose()
        End Select
        ' Reached after both a save and an open, and releases the report's resources. The catch
        ' path above does its own Close.
        informe.Close()
    End Sub

    ''' <summary>
    ''' Sets the same data and parameters as the PDF variant and prints one copy. Any parameter
    ''' added to the report has to be set in both methods.
    ''' </summary>
    Friend Sub listadopartestrabajo(tabla As DataTable, fechaDesde As String, fechaHasta As String)
        Dim informe As New rptListadoPartesTrabajo

        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", obtenerLogo(0))

        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' One copy, not collated, with start and end page 0 so that every page prints.
        informe.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' Produces one work order as a PDF. It uses the same Guardar/Abrir handling as the listing,
    ''' but it loads its own data instead of receiving a table.
    ''' </summary>
    Friend Sub imprimirParteTrabajoPdf(idParteTrabajo As Integer, ruta As String, accion As String)
        Dim dop As New DiskFileDestinationOptions
        Dim pdo As New PdfRtfWordFormatOptions
        ' Val turns the label text into a number and stops at the first non-numeric character, so
        ' "12abc" gives 12 and text with no leading digits gives 0. Rows(0) requires the query to
        ' return a row, or it throws before any report work.
        Dim dr As DataRow = consultar("SELECT * FROM empresas WHERE id=" & Val(frmPrincipal.lbId.Text) & "", bdComunServer).Rows(0)
        Dim drParte As DataRow = consultar("SELECT * FROM ing_partestrabajo WHERE id=" & idParteTrabajo & "", bdEmpresaServer).Rows(0)
        ' This query depends on the work-order row read just before, so the two lookups cannot be
        ' swapped.
        Dim drLocal As DataRow = consultar("SELECT * FROM ing_clientes_locales WHERE id=" & drParte.Item("idclientelocal") & "", bdEmpresaServer).Rows(0)

        Dim informe As New rptParteTrabajo
        informe.SetParameterValue("img", obtenerLogo(0))

        ' Each non-empty company field is appended with a trailing space. Postal code, phones, fax
        ' and email get a "- " style prefix, and the province is wrapped in parentheses. Fields V,
        ' D, N, province P and phone T give "V D N (P) - Tefl.: T ", with the trailing space kept.
        Dim direccionfiscal As String = ""
        If dr.Item("via") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("via") & " "
        End If
        If dr.Item("direccion") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("direccion") & " "
        End If
        If dr.Item("numero") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("numero") & " "
        End If
        If dr.Item("escalera") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("escalera") & " "
        End If
        If dr.Item("piso") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("piso") & " "
        End If
        If dr.Item("puerta") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("puerta") & " "
        End If
        If dr.Item("codigopostal") <> "" Then
            direccionfiscal = direccionfiscal & "- " & dr.Item("codigopostal") & " "
        End If
        If dr.Item("poblacion") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("poblacion") & " "
        End If
        If dr.Item("provincia") <> "" Then
            direccionfiscal = direccionfiscal & "(" & dr.Item("provincia") & ") "
        End If
        If dr.Item("pais") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("pais") & " "
        End If
        If dr.Item("telefono") <> "" Then
            direccionfiscal = direccionfiscal & "- Tefl.: " & dr.Item("telefono") & " "
        End If
        If dr.Item("telefono2") <> "" Then
            direccionfiscal = direccionfiscal & "- " & dr.Item("telefono2") & " "
        End If
        If dr.Item("fax") <> "" Then
            direccionfiscal = direccionfiscal & "- Fax: " & dr.Item("fax") & " "
        End If
        If dr.Item("email") <> "" Then
            direccionfiscal = direccionfiscal & "- Email: " & dr.Item("email") & " "
        End If

        informe.SetParameterValue("prmNombreEmpresa", dr.Item("nombre"))
        informe.SetParameterValue("prmCifEmpresa", dr.Item("cif"))

        informe.SetParameterValue("prmNombreLocal", drLocal.Item("nombrecomercial"))
        ' The local's street line uses its own separators. via is followed by a space and
        ' direccion, then ", " and numero, " Esc:" and escalera, " - " and piso. puerta is
        ' appended with no separator. V, D, N, E, piso 2 and puerta A give "V D, N Esc:E - 2A". An
        ' empty via leaves a leading space.
        Dim direccionLocal As String = ""
        If drLocal.Item("via") <> "" Then
            direccionLocal = drLocal.Item("via")
        End If
        If drLocal.Item("direccion") <> "" Then
            direccionLocal = direccionLocal & " " & drLocal.Item("direccion")
        End If
        If drLocal.Item("numero") <> "" Then
            direccionLocal = direccionLocal & ", " & drLocal.Item("numero")
        End If
        If drLocal.Item("escalera") <> "" Then
            direccionLocal = direccionLocal & " Esc:" & drLocal.Item("escalera")
        End If
        If drLocal.Item("piso") <> "" Then
            direccionLocal = direccionLocal & " - " & drLocal.Item("piso")
        End If
        If drLocal.Item("puerta") <> "" Then
            direccionLocal = direccionLocal & drLocal.Item("puerta")
        End If
        informe.SetParameterValue("prmDireccionLocal", direccionLocal)

        ' The second address line joins postal code, town and province in parentheses. The country
        ' is added only when it is non-empty and not "ESPAÑA", so local addresses in that country
        ' show no country name.
        Dim poblacionLocal As String = ""
        If drLocal.Item("codigopostal") <> "" Then
            poblacionLocal = drLocal.Item("codigopostal")
        End If
        If drLocal.Item("poblacion") <> "" Then
            poblacionLocal = poblacionLocal & " " & drLocal.Item("poblacion")
        End If
        If drLocal.Item("provincia") <> "" Then
            poblacionLocal = poblacionLocal & " (" & drLocal.Item("provincia") & ")"
        End If
        If drLocal.Item("pais") <> "" And drLocal.Item("pais") <> "ESPAÑA" Then
            poblacionLocal = poblacionLocal & " " & drLocal.Item("pais")
        End If
        informe.SetParameterValue("prmPoblacionLocal", poblacionLocal)

        informe.SetParameterValue("prmNumero", drParte.Item("numero"))
        informe.SetParameterValue("prmFecha", drParte.Item("fecha"))
        informe.SetParameterValue("proObservaciones", drParte.Item("observaciones"))

        informe.SetParameterValue("prmDireccionEmpresa", direccionfiscal)

        ' The output branch matches listadopartestrabajoPdf: a direct save to ruta, or an export
        ' to the temp folder followed by opening the file.
        Select Case accion
            Case "Guardar"
                dop.DiskFileName = ruta
                With informe.ExportOptions
                    .DestinationOptions = dop
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With
                informe.Export()
            Case "Abrir"
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileName(ruta)
                End If
                Try
                    dop.DiskFileName = ruta
                    With informe.ExportOptions
                        .DestinationOptions = dop
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    informe.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", MsgBoxStyle.Information, "Aviso")
                    informe.Close()
                    Exit Sub
                End Try
                Dim visor As New Process
                With visor
                    .StartInfo.CreateNoWindow = False
                    .StartInfo.FileName = ruta
                    .StartInfo.UseShellExecute = True
                    .Start()
                End With
                visor.Dispose()
        End Select
        informe.Close()
    End Sub

    ''' <summary>
    ''' Builds the same parameters as imprimirParteTrabajoPdf from the same three queries, then
    ''' prints. A change to the address formatting must be made in both methods.
    ''' </summary>
    Friend Sub imprimirParteTrabajo(idParteTrabajo As Integer, copias As Integer)
        Dim dr As DataRow = consultar("SELECT * FROM empresas WHERE id=" & Val(frmPrincipal.lbId.Text) & "", bdComunServer).Rows(0)
        Dim drParte As DataRow = consultar("SELECT * FROM ing_partestrabajo WHERE id=" & idParteTrabajo & "", bdEmpresaServer).Rows(0)
        Dim drLocal As DataRow = consultar("SELECT * FROM ing_clientes_locales WHERE id=" & drParte.Item("idclientelocal") & "", bdEmpresaServer).Rows(0)
        Dim informe As New rptParteTrabajo
        informe.SetParameterValue("img", obtenerLogo(0))

        Dim direccionfiscal As String = ""
        If dr.Item("via") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("via") & " "
        End If
        If dr.Item("direccion") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("direccion") & " "
        End If
        If dr.Item("numero") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("numero") & " "
        End If
        If dr.Item("escalera") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("escalera") & " "
        End If
        If dr.Item("piso") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("piso") & " "
        End If
        If dr.Item("puerta") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("puerta") & " "
        End If
        If dr.Item("codigopostal") <> "" Then
            direccionfiscal = direccionfiscal & "- " & dr.Item("codigopostal") & " "
        End If
        If dr.Item("poblacion") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("poblacion") & " "
        End If
        If dr.Item("provincia") <> "" Then
            direccionfiscal = direccionfiscal & "(" & dr.Item("provincia") & ") "
        End If
        If dr.Item("pais") <> "" Then
            direccionfiscal = direccionfiscal & dr.Item("pais") & " "
        End If
        If dr.Item("telefono") <> "" Then
            direccionfiscal = direccionfiscal & "- Tefl.: " & dr.Item("telefono") & " "
        End If
        If dr.Item("telefono2") <> "" Then
            direccionfiscal = direccionfiscal & "- " & dr.Item("telefono2") & " "
        End If
        If dr.Item("fax") <> "" Then
            direccionfiscal = direccionfiscal & "- Fax: " & dr.Item("fax") & " "
        End If
        If dr.Item("email") <> "" Then
            direccionfiscal = direccionfiscal & "- Email: " & dr.Item("email") & " "
        End If


        informe.SetParameterValue("prmNombreEmpresa", dr.Item("nombre"))
        informe.SetParameterValue("prmCifEmpresa", dr.Item("cif"))

        informe.SetParameterValue("prmNombreLocal", drLocal.Item("nombrecomercial"))
        Dim direccionLocal As String = ""
        If drLocal.Item("via") <> "" Then
            direccionLocal = drLocal.Item("via")
        End If
        If drLocal.Item("direccion") <> "" Then
            direccionLocal = direccionLocal & " " & drLocal.Item("direccion")
        End If
        If drLocal.Item("numero") <> "" Then
            direccionLocal = direccionLocal & ", " & drLocal.Item("numero")
        End If
        If drLocal.Item("escalera") <> "" Then
            direccionLocal = direccionLocal & " Esc:" & drLocal.Item("escalera")
        End If
        If drLocal.Item("piso") <> "" Then
            direccionLocal = direccionLocal & " - " & drLocal.Item("piso")
        End If
        If drLocal.Item("puerta") <> "" Then
            direccionLocal = direccionLocal & drLocal.Item("puerta")
        End If
        informe.SetParameterValue("prmDireccionLocal", direccionLocal)

        Dim poblacionLocal As String = ""
        If drLocal.Item("codigopostal") <> "" Then
            poblacionLocal = drLocal.Item("codigopostal")
        End If
        If drLocal.Item("poblacion") <> "" Then
            poblacionLocal = poblacionLocal & " " & drLocal.Item("poblacion")
        End If
        If drLocal.Item("provincia") <> "" Then
            poblacionLocal = poblacionLocal & " (" & drLocal.Item("provincia") & ")"
        End If
        If drLocal.Item("pais") <> "" And drLocal.Item("pais") <> "ESPAÑA" Then
            poblacionLocal = poblacionLocal & " " & drLocal.Item("pais")
        End If
        informe.SetParameterValue("prmPoblacionLocal", poblacionLocal)

        informe.SetParameterValue("prmNumero", drParte.Item("numero"))
        informe.SetParameterValue("prmFecha", drParte.Item("fecha"))
        informe.SetParameterValue("proObservaciones", drParte.Item("observaciones"))

        informe.SetParameterValue("prmDireccionEmpresa", direccionfiscal)

        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' copias sets the number of copies. They are not collated, and page bounds 0 and 0 print
        ' the whole report.
        informe.PrintToPrinter(copias, False, 0, 0)
    End Sub

End Module
