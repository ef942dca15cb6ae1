' Builds Crystal Reports ledger books (received invoices, payroll, income, expenses and investment
' goods) from a DataTable the caller fills, and sends each one to a printer or exports it as a PDF
' file at a given path. Every routine follows the same order: create a new report instance, bind
' the table, then set parameters before printing or exporting. The parameters are the logo, the
' company name and CIF read from labels on frmPrincipal, the date range, a year taken from
' fechaDesde and, for all books but payroll, five totals as formatted text. Printing uses the
' printer name held in impresorapredeterminada. Three private helpers keep distinct tax rates:
' nuevoRe checks an ArrayList, while nuevoIva and nuevaRetencion add or update rows, keyed by
' rate, in DataTables the caller passes in.
Imports ElreLix.InformesCrystal

Partial Module modLibros

    ''' <summary>
    ''' Prints the received-invoices book; the totals arrive already computed and are only formatted
    ''' here, and the Try/Finally makes sure the report is closed whether or not printing succeeds.
    ''' </summary>
    Friend Sub ImprimirFacturasRecibidas(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                         ByVal totalBase As Double, ByVal totaliva As Double, ByVal totalRe As Double,
                                         ByVal totalRet As Double, ByVal totalTotal As Double)

        ' A new report instance per call means parameter values from an earlier call never carry
        ' over.
        Dim rpt = New rptLibroFacturaRebidas
        ' The data source is bound before parameters are set, and tabla's columns must match the
        ' fields defined in the report.
        rpt.SetDataSource(tabla)

        ' Whatever modComunes.obtenerLogo(0) returns is passed straight to the report's "img"
        ' parameter.
        rpt.SetParameterValue("img", modComunes.obtenerLogo(0))
        ' Company name and CIF come from the current text of labels on frmPrincipal, so the report
        ' shows whatever those labels display at call time.
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.SetParameterValue("prmFechaDesde", fechaDesde)
        rpt.SetParameterValue("prmFechaHasta", fechaHasta)
        ' CDate parses fechaDesde with the current culture and throws InvalidCastException on text
        ' it cannot read, before anything is printed; the year comes only from fechaDesde, so a
        ' range spanning two years shows the starting year.
        rpt.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        ' FormatNumber turns each Double into text using regional settings, so the report receives
        ' strings, not numbers; 1234.5 arrives with the locale's grouping and decimal separators.
        rpt.SetParameterValue("prmTotalBase", FormatNumber(totalBase))
        rpt.SetParameterValue("prmTotalIva", FormatNumber(totaliva))
        rpt.SetParameterValue("prmTotalRe", FormatNumber(totalRe))
        ' The parameter names "prmToralRet" and "prmToralTotal" must match the names defined in
        ' the report exactly, so renaming them on only one side breaks SetParameterValue.
        rpt.SetParameterValue("prmToralRet", FormatNumber(totalRet))
        rpt.SetParameterValue("prmToralTotal", FormatNumber(totalTotal))

        Try
            'nOMBRE IMPRESORA
            rpt.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
            ' PrintToPrinter(1, False, 0, 0) prints one uncollated copy, and a page range of 0 to
            ' 0 means every page.
            rpt.PrintToPrinter(1, False, 0, 0)
        Finally
            ' Close runs in Finally, so the report is released even when PrintToPrinter throws;
            ' the exception still reaches the caller.
            rpt.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the same received-invoices report as ImprimirFacturasRecibidas but exports it to the
    ''' file path in ruta instead of printing it.
    ''' </summary>
    Friend Sub ImprimirFacturasRecibidasPdf(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                            ByVal totalBase As Double, ByVal totaliva As Double, ByVal totalRe As Double,
                                            ByVal totalRet As Double, ByVal totalTotal As Double, ByVal ruta As String)
        Dim MyDiskFileDestinationOptions As New DiskFileDestinationOptions()
        Dim MypdfRTFWordFormatOpts As New PdfRtfWordFormatOptions
        Dim rpt = New rptLibroFacturaRebidas
        rpt.SetDataSource(tabla)

        rpt.SetParameterValue("img", modComunes.obtenerLogo(0))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.SetParameterValue("prmFechaDesde", fechaDesde)
        rpt.SetParameterValue("prmFechaHasta", fechaHasta)
        rpt.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        rpt.SetParameterValue("prmTotalBase", FormatNumber(totalBase))
        rpt.SetParameterValue("prmTotalIva", FormatNumber(totaliva))
        rpt.SetParameterValue("prmTotalRe", FormatNumber(totalRe))
        rpt.SetParameterValue("prmToralRet", FormatNumber(totalRet))
        rpt.SetParameterValue("prmToralTotal", FormatNumber(totalTotal))

        ' ruta is the full path of the PDF to write; it is set on the destination options before
        ' they are attached to the report.
        MyDiskFileDestinationOptions.DiskFileName = ruta

        Try
            ' Destination, format and destination type must all be set before Export, because
            ' Export reads them from rpt.ExportOptions.
            With rpt.ExportOptions
                .DestinationOptions = MyDiskFileDestinationOptions
                .ExportFormatType = ExportFormatType.PortableDocFormat
                .ExportDestinationType = ExportDestinationType.DiskFile
                rpt.Export()
            End With
        Finally
            ' The PDF routines close the report after exporting. Of the print routines, only
            ' ImprimirFacturasRecibidas closes it.
            rpt.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Payroll book for the printer; it sets only the header and date parameters, with no total
    ''' parameters.
    ''' </summary>
    Friend Sub ImprimirNominas(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String)

        Dim rpt = New rptLibroNominas
        rpt.SetDataSource(tabla)

        rpt.SetParameterValue("img", modComunes.obtenerLogo(0))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.SetParameterValue("prmFechaDesde", fechaDesde)
        rpt.SetParameterValue("prmFechaHasta", fechaHasta)
        rpt.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        'nOMBRE IMPRESORA
        rpt.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' Without a Try block, an exception from PrintToPrinter goes straight to the caller.
        rpt.PrintToPrinter(1, False, 0, 0)

    End Sub

    ''' <summary>
    ''' PDF counterpart of ImprimirNominas, writing the payroll book to ruta.
    ''' </summary>
    Friend Sub ImprimirNominasPdf(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal ruta As String)

        Dim MyDiskFileDestinationOptions As New DiskFileDestinationOptions()
        Dim MypdfRTFWordFormatOpts As New PdfRtfWordFormatOptions
        Dim rpt = New rptLibroNominas
        rpt.SetDataSource(tabla)

        rpt.SetParameterValue("img", modComunes.obtenerLogo(0))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.SetParameterValue("prmFechaDesde", fechaDesde)
        rpt.SetParameterValue("prmFechaHasta", fechaHasta)
        rpt.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        MyDiskFileDestinationOptions.DiskFileName = ruta

        With rpt.ExportOptions
            .DestinationOptions = MyDiskFileDestinationOptions
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
            rpt.Export()
        End With

        rpt.Close()

    End Sub

    ''' <summary>
    ''' Prints the income book with the same parameter sequence as the received-invoices book.
    ''' </summary>
    Friend Sub ImprimirIngresos(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                ByVal totalBase As Double, ByVal totaliva As Double, ByVal totalRe As Double,
                                ByVal totalRet As Double, ByVal totalTotal As Double)

        Dim rpt = New rptLibroIngresos
        rpt.SetDataSource(tabla)

        rpt.SetParameterValue("img", modComunes.obtenerLogo(0))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.SetParameterValue("prmFechaDesde", fechaDesde)
        rpt.SetParameterValue("prmFechaHasta", fechaHasta)
        rpt.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        rpt.SetParameterValue("prmTotalBase", FormatNumber(totalBase))
        rpt.SetParameterValue("prmTotalIva", FormatNumber(totaliva))
        rpt.SetParameterValue("prmTotalRe", FormatNumber(totalRe))
        rpt.SetParameterValue("prmToralRet", FormatNumber(totalRet))
        rpt.SetParameterValue("prmToralTotal", FormatNumber(totalTotal))

        'nOMBRE IMPRESORA
        rpt.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        rpt.PrintToPrinter(1, False, 0, 0)

    End Sub

    ''' <summary>
    ''' PDF counterpart of ImprimirIngresos, writing the income book to ruta.
    ''' </summary>
    Friend Sub ImprimirIngresosPdf(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                   ByVal totalBase As Double, ByVal totaliva As Double, ByVal totalRe As Double,
                                   ByVal totalRet As Double, ByVal totalTotal As Double, ByVal ruta As String)
        Dim MyDiskFileDestinationOptions As New DiskFileDestinationOptions()
        Dim MypdfRTFWordFormatOpts As New PdfRtfWordFormatOptions
        Dim rpt = New rptLibroIngresos
        rpt.SetDataSource(tabla)

        rpt.SetParameterValue("img", modComunes.obtenerLogo(0))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.SetParameterValue("prmFechaDesde", fechaDesde)
        rpt.SetParameterValue("prmFechaHasta", fechaHasta)
        rpt.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        rpt.SetParameterValue("prmTotalBase", FormatNumber(totalBase))
        rpt.SetParameterValue("prmTotalIva", FormatNumber(totaliva))
        rpt.SetParameterValue("prmTotalRe", FormatNumber(totalRe))
        rpt.SetParameterValue("prmToralRet", FormatNumber(totalRet))
        rpt.SetParameterValue("prmToralTotal", FormatNumber(totalTotal))

        MyDiskFileDestinationOptions.DiskFileName = ruta

        With rpt.ExportOptions
            .DestinationOptions = MyDiskFileDestinationOptions
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
            rpt.Export()
        End With

        rpt.Close()

    End Sub

    ''' <summary>
    ''' Prints the expenses book; its parameters match the invoices and income books one for one.
    ''' </summary>
    Friend Sub ImprimirGastos(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String,
                              ByVal totalBase As Double, ByVal totaliva As Double, ByVal totalRe As Double,
                              ByVal totalRet As Double, ByVal totalTotal As Double)
        Dim rpt = New rptLibroGastos
        rpt.SetDataSource(tabla)
        rpt.SetParameterValue("img", modComunes.obtenerLogo(0))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.SetParameterValue("prmFechaDesde", fechaDesde)
        rpt.SetParameterValue("prmFechaHasta", fechaHasta)
        rpt.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        rpt.SetParameterValue("prmTotalBase", FormatNumber(totalBase))
        rpt.SetParameterValue("prmTotalIva", FormatNumber(totaliva))
        rpt.SetParameterValue("prmTotalRe", FormatNumber(totalRe))
        rpt.SetParameterValue("prmToralRet", FormatNumber(totalRet))
        rpt.SetParameterValue("prmToralTotal", FormatNumber(totalTotal))

        rpt.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        rpt.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' Prints rptLibroBienesInversion to the printer; ImprimirBienesInversionPdf writes the same
    ''' report to a file.
    ''' </summary>
    Friend Sub frmLibroBienesInversion(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                       ByVal totalBase As Double, ByVal totaliva As Double, ByVal totalRe As Double,
                                       ByVal totalRet As Double, ByVal totalTotal As Double)
        Dim rpt = New rptLibroBienesInversion
        rpt.SetDataSource(tabla)
        rpt.SetParameterValue("img", modComunes.obtenerLogo(0))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.SetParameterValue("prmFechaDesde", fechaDesde)
        rpt.SetParameterValue("prmFechaHasta", fechaHasta)
        rpt.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        rpt.SetParameterValue("prmTotalBase", FormatNumber(totalBase))
        rpt.SetParameterValue("prmTotalIva", FormatNumber(totaliva))
        rpt.SetParameterValue("prmTotalRe", FormatNumber(totalRe))
        rpt.SetParameterValue("prmToralRet", FormatNumber(totalRet))
        rpt.SetParameterValue("prmToralTotal", FormatNumber(totalTotal))

        rpt.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        rpt.PrintToPrinter(1, False, 0, 0)
    End Sub

    ''' <summary>
    ''' PDF counterpart of ImprimirGastos, writing the expenses book to ruta.
    ''' </summary>
    Friend Sub ImprimirGastosPdf(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                 ByVal totalBase As Double, ByVal totaliva As Double, ByVal totalRe As Double,
                                 ByVal totalRet As Double, ByVal totalTotal As Double, ByVal ruta As String)
        Dim MyDiskFileDestinationOptions As New DiskFileDestinationOptions()
        Dim MypdfRTFWordFormatOpts As New PdfRtfWordFormatOptions
        Dim rpt = New rptLibroGastos
        rpt.SetDataSource(tabla)

        rpt.SetParameterValue("img", modComunes.obtenerLogo(0))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.SetParameterValue("prmFechaDesde", fechaDesde)
        rpt.SetParameterValue("prmFechaHasta", fechaHasta)
        rpt.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        rpt.SetParameterValue("prmTotalBase", FormatNumber(totalBase))
        rpt.SetParameterValue("prmTotalIva", FormatNumber(totaliva))
        rpt.SetParameterValue("prmTotalRe", FormatNumber(totalRe))
        rpt.SetParameterValue("prmToralRet", FormatNumber(totalRet))
        rpt.SetParameterValue("prmToralTotal", FormatNumber(totalTotal))

        MyDiskFileDestinationOptions.DiskFileName = ruta

        With rpt.ExportOptions
            .DestinationOptions = MyDiskFileDestinationOptions
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
            rpt.Export()
        End With

        rpt.Close()

    End Sub

    ''' <summary>
    ''' PDF counterpart of frmLibroBienesInversion, writing the investment-goods book to ruta.
    ''' </summary>
    Friend Sub ImprimirBienesInversionPdf(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                          ByVal totalBase As Double, ByVal totaliva As Double, ByVal totalRe As Double,
                                          ByVal totalRet As Double, ByVal totalTotal As Double, ByVal ruta As String)
        Dim MyDiskFileDestinationOptions As New DiskFileDestinationOptions()
        Dim MypdfRTFWordFormatOpts As New PdfRtfWordFormatOptions
        Dim rpt = New rptLibroBienesInversion
        rpt.SetDataSource(tabla)

        rpt.SetParameterValue("img", modComunes.obtenerLogo(0))
        rpt.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        rpt.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        rpt.SetParameterValue("prmFechaDesde", fechaDesde)
        rpt.SetParameterValue("prmFechaHasta", fechaHasta)
        rpt.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        rpt.SetParameterValue("prmTotalBase", FormatNumber(totalBase))
        rpt.SetParameterValue("prmTotalIva", FormatNumber(totaliva))
        rpt.SetParameterValue("prmTotalRe", FormatNumber(totalRe))
        rpt.SetParameterValue("prmToralRet", FormatNumber(totalRet))
        rpt.SetParameterValue("prmToralTotal", FormatNumber(totalTotal))

        MyDiskFileDestinationOptions.DiskFileName = ruta

        With rpt.ExportOptions
            .DestinationOptions = MyDiskFileDestinationOptions
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
            rpt.Export()
        End With

        rpt.Close()

    End Sub

    ''' <summary>
    ''' Returns True when recargo is not yet in arrayRes, so a caller can add each surcharge rate
    ''' only once; an empty list gives True.
    ''' </summary>
    Private Function nuevoRe(ByVal arrayRes As ArrayList, ByVal recargo As Double) As Boolean
        Dim nueva As Boolean = True
        ' The loop scans the whole list without exiting early, so the result depends only on
        ' whether any element matched; for a list holding 0 and 5.2, asking for 5.2 returns False
        ' and asking for 1.4 returns True.
        For Each rec In arrayRes
            If rec = recargo Then
                nueva = False
            End If
        Next

        Return nueva
    End Function

    ''' <summary>
    ''' Keeps one row per VAT rate in tbImpuestos, adding a row for a rate not seen yet or updating
    ''' the surcharge of an existing one; lineaImpuestos is passed ByVal and only serves as a
    ''' scratch variable, so the caller's reference does not change.
    ''' </summary>
    Private Sub nuevoIva(ByVal tbImpuestos As DataTable, ByVal lineaImpuestos As DataRow, ByVal iva As Double, ByVal recargo As Double)
        ' An empty table skips the Select and gets its first row directly.
        If tbImpuestos.Rows.Count = 0 Then
            lineaImpuestos = tbImpuestos.NewRow
            lineaImpuestos("iva") = iva
            lineaImpuestos("re") = recargo
            tbImpuestos.Rows.Add(lineaImpuestos)
        Else
            Dim arr() As DataRow
            ' The filter puts the rate into the expression as quoted text, converted with the
            ' current culture; iva 21 gives the filter iva='21'.
            arr = tbImpuestos.Select("iva='" & iva & "'")

            ' When no row has this rate, a new row is appended with both the rate and the
            ' surcharge.
            If arr.Count = 0 Then
                lineaImpuestos = tbImpuestos.NewRow
                lineaImpuestos("iva") = iva
                lineaImpuestos("re") = recargo
                tbImpuestos.Rows.Add(lineaImpuestos)
            Else
                ' Only the first matching row is used; IndexOf finds its position so it can be
                ' written through tbImpuestos.Rows.
                Dim x As Integer = tbImpuestos.Rows.IndexOf(arr(0))
                ' Zero values are not written, so an existing row keeps its earlier surcharge when
                ' recargo is 0; with a row of iva 21 and re 5.2, a call with recargo 0 leaves re
                ' at 5.2, while a call with recargo 1.4 changes it to 1.4.
                If iva <> 0 Then
                    tbImpuestos.Rows(x)("iva") = iva
                End If
                If recargo <> 0 Then
                    tbImpuestos.Rows(x)("re") = recargo
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps one row per withholding rate in tbRetenciones, using the same empty-table, lookup and
    ''' append pattern as nuevoIva.
    ''' </summary>
    Private Sub nuevaRetencion(ByVal tbRetenciones As DataTable, ByVal lineaRetenciones As DataRow, ByVal retencion As Double)
        If tbRetenciones.Rows.Count = 0 Then
            lineaRetenciones = tbRetenciones.NewRow
            lineaRetenciones("retencion") = retencion
            tbRetenciones.Rows.Add(lineaRetenciones)
        Else
            Dim arr() As DataRow
            ' The rate is put into the filter as quoted text, so retencion 15 gives
            ' retencion='15'.
            arr = tbRetenciones.Select("retencion='" & retencion & "'")

            If arr.Count = 0 Then
                lineaRetenciones = tbRetenciones.NewRow
                lineaRetenciones("retencion") = retencion
                tbRetenciones.Rows.Add(lineaRetenciones)
            Else
                Dim x As Integer = tbRetenciones.Rows.IndexOf(arr(0))
                ' A matched row already holds this rate, so the write stores the same value it
                ' found.
                If retencion <> 0 Then
                    tbRetenciones.Rows(x)("retencion") = retencion
                End If
            End If
        End If

    End Sub

End Module
