' Builds Crystal Reports listings and ledger extracts of subaccounts and sends them either to the
' default printer or to PDF files. Each routine creates its own report object, binds a DataTable
' to it, and fills header parameters from the logo helper, the text of frmPrincipal's lbNombre and
' lbCif labels and the fiscal year. It then prints or exports the report and closes it. The batch
' routine walks a table of subaccounts, builds each ledger through documentoExtratosSubcuentas,
' which queries the year's entries and accumulates a running balance, writes one PDF per
' subaccount and reports progress through a BackgroundWorker. The only shared state is the
' module-level PrinterSettings used by the print routines.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports ElreLix.InformesCrystal

Module modContabilidadSubcuentas

    ''' <summary>
    ''' A PrinterSettings whose PrinterName is never assigned reports the system default printer;
    ''' this one instance serves both print routines.
    ''' </summary>
    Dim impresorapredeterminada As New PrinterSettings()

    'LISTADO DE SUBCUENTAS
    Friend Sub imprimirListadoSubcuentas(ByVal tabla As DataTable, ejercicio As Integer)
        Dim informe As New rptListadoSubCuentas
        informe.SetDataSource(tabla)

        ' Parameter names must match those defined in the report; the same header set is repeated
        ' in every routine so all outputs share one layout.
        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmEjercicio", ejercicio)

        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' One copy, not collated, and start and end page 0, which prints every page.
        informe.PrintToPrinter(1, False, 0, 0)
        ' Each call owns its report object and closes it here, so nothing carries over between
        ' calls.
        informe.Close()
    End Sub


    ''' <summary>
    ''' Produces the same content as imprimirListadoSubcuentas but exports it as a PDF to the full
    ''' file path in ruta instead of printing.
    ''' </summary>
    Friend Sub imprimirListadoSubcuentasPdf(tabla As DataTable, ejercicio As Integer, ruta As String)
        Dim objCryDet3 As New DiskFileDestinationOptions
        Dim objCryPF3 As New PdfRtfWordFormatOptions
        Dim informe As New rptListadoSubCuentas
        informe.SetDataSource(tabla)

        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmEjercicio", ejercicio)

        objCryDet3.DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = objCryDet3
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
            ' Export must come after the destination, format and destination type are set, which
            ' is why it sits at the end of the With block.
            informe.Export()
        End With
        informe.Close()
    End Sub

    'EXTRATO DE UNA SUBCUENTA
    Friend Sub extratoImprimir(tabla As DataTable, descripcionSubcuenta As String, totaldebe As String, totalhaber As String, saldo As String, fechaDesde As String, fechaHasta As String)
        Dim informe As New rptExtratoSubcuenta()
        informe.SetDataSource(tabla)

        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        ' The year is taken from fechaDesde, which CDate parses using the current culture; a
        ' string it cannot read as a date throws before anything prints.
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        informe.SetParameterValue("rptDescripcionCuenta", descripcionSubcuenta)
        informe.SetParameterValue("prmTotalDebe", totaldebe)
        informe.SetParameterValue("prmTotalHaber", totalhaber)
        informe.SetParameterValue("prmTotalSaldo", saldo)

        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        informe.PrintToPrinter(1, False, 0, 0)
        informe.Close()
    End Sub

    ''' <summary>
    ''' Same parameters as extratoImprimir, sent to a PDF file at ruta instead of the printer.
    ''' </summary>
    Friend Sub extratoPdf(tabla As DataTable, descripcionSubcuenta As String, totaldebe As String, totalhaber As String, saldo As String, fechaDesde As String, fechaHasta As String, ruta As String)
        Dim objCryDet3 As New DiskFileDestinationOptions
        Dim objCryPF3 As New PdfRtfWordFormatOptions
        Dim informe As New rptExtratoSubcuenta
        informe.SetDataSource(tabla)

        informe.SetParameterValue("img", modComunes.obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.SetParameterValue("prmFechaDesde", fechaDesde)
        informe.SetParameterValue("prmFechaHasta", fechaHasta)
        informe.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        informe.SetParameterValue("rptDescripcionCuenta", descripcionSubcuenta)
        informe.SetParameterValue("prmTotalDebe", totaldebe)
        informe.SetParameterValue("prmTotalHaber", totalhaber)
        informe.SetParameterValue("prmTotalSaldo", saldo)

        objCryDet3.DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = objCryDet3
            .ExportFormatType = ExportFormatType.PortableDocFormat
            .ExportDestinationType = ExportDestinationType.DiskFile
            informe.Export()
        End With
        informe.Close()
    End Sub

    Friend Sub imprimirExtratosSubcuentas(ByVal bgwImprimirExtratos As BackgroundWorker, tabla As DataTable, ejercicio As Integer, idActividad As Integer)

    End Sub

    ''' <summary>
    ''' tabla must provide id, subcuenta and concepto columns; one PDF is written into the folder
    ''' ruta for each row.
    ''' </summary>
    Friend Sub pdfExtratosSubcuentas(ByVal bgwImprimirExtratos As BackgroundWorker, tabla As DataTable, ejercicio As Integer, idActividad As Integer, ruta As String)
        ' The logo is fetched once and reused for every report in the loop.
        Dim logo As String = modComunes.obtenerLogo(0)

        ' The folder is created only when a non-empty path is given and it does not exist yet.
        If ruta <> "" AndAlso Not System.IO.Directory.Exists(ruta) Then
            MkDir(ruta)
        End If

        ' An empty table writes no files and reports no progress.
        For i As Integer = 0 To tabla.Rows.Count - 1
            Dim objCryDet3 As New DiskFileDestinationOptions
            Dim objCryPF3 As New PdfRtfWordFormatOptions
            Dim informe As New rptExtratoSubcuenta


            ' Each report gets its own data table, built for this row's subaccount id, year and
            ' activity.
            informe.SetDataSource(documentoExtratosSubcuentas(tabla.Rows.Item(i).Item("id"), ejercicio, idActividad))
            informe.SetParameterValue("img", logo)
            informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
            informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
            ' The header dates span the whole calendar year, the same range the query in
            ' documentoExtratosSubcuentas filters on.
            informe.SetParameterValue("prmFechaDesde", "01/01/" & ejercicio)
            informe.SetParameterValue("prmFechaHasta", "31/12/" & ejercicio)
            informe.SetParameterValue("prmEjercicio", ejercicio)

            informe.SetParameterValue("rptDescripcionCuenta", tabla.Rows.Item(i).Item("subcuenta") & " - " & tabla.Rows.Item(i).Item("concepto"))
            informe.SetParameterValue("prmTotalDebe", "0,00")
            informe.SetParameterValue("prmTotalHaber", "0,00")
            informe.SetParameterValue("prmTotalSaldo", "0,00")

            ' The file name is the subaccount code, so rows that share a subcuenta value map to
            ' the same file path.
            Dim nombre As String = tabla.Rows.Item(i).Item("subcuenta") & ".pdf"
            objCryDet3.DiskFileName = ruta & "/" & nombre
            With informe.ExportOptions
                .DestinationOptions = objCryDet3
                .ExportFormatType = ExportFormatType.PortableDocFormat
                .ExportDestinationType = ExportDestinationType.DiskFile
                informe.Export()
            End With
            informe.Close()

            ' The zero-based row index is sent as the progress value rather than a percentage, so
            ' the handler has to read it as a row count.
            bgwImprimirExtratos.ReportProgress(i)

        Next

    End Sub

    ''' <summary>
    ''' Returns a DataTable with fecha, concepto, debe, haber and saldo columns holding one row per
    ''' entry of the subaccount in the year, in query order.
    ''' </summary>
    Private Function documentoExtratosSubcuentas(idSubcuenta As Integer, ejercicio As Integer, idActividad As Integer)
        Dim tabla As New DataTable("extrato_subcuenta")

        Dim columna1 As New DataColumn("fecha")
        columna1.DataType = System.Type.GetType("System.String")
        tabla.Columns.Add(columna1)

        Dim columna2 As New DataColumn("concepto")
        columna2.DataType = System.Type.GetType("System.String")
        tabla.Columns.Add(columna2)

        Dim columna3 As New DataColumn("debe")
        columna3.DataType = System.Type.GetType("System.Decimal")
        tabla.Columns.Add(columna3)

        Dim columna4 As New DataColumn("haber")
        columna4.DataType = System.Type.GetType("System.Decimal")
        tabla.Columns.Add(columna4)

        Dim columna5 As New DataColumn("saldo")
        columna5.DataType = System.Type.GetType("System.Decimal")
        tabla.Columns.Add(columna5)

        Dim fila As DataRow = tabla.NewRow

        Dim consultaActividad As String = ""
        ' An idActividad of 0 adds no filter, so entries of every activity are included.
        If idActividad <> 0 Then
            consultaActividad = " AND cont_asientos.idactividad=" & idActividad & ""
        End If
        ' The ORDER BY on seat date, seat order and entry id fixes the sequence in which the
        ' running balance below accumulates.
        Dim consulta As DataTable = modConexionServer.consultar("SELECT cont_apuntes.*, cont_asientos.fecha FROM cont_apuntes JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id WHERE cont_apuntes.idsubcuenta=" & idSubcuenta & " And cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' " & consultaActividad & " ORDER BY cont_asientos.fecha, cont_asientos.orden, cont_apuntes.id ", modConexionServer.bdEmpresaServer)

        Dim saldoAcumulado As Double = 0
        For i As Integer = 0 To consulta.Rows.Count - 1

            ' The amount is added before the row is built, so each row's saldo already includes
            ' that row's own amount.
            saldoAcumulado += consulta.Rows.Item(i).Item("importe")

            fila = tabla.NewRow

            fila.Item("fecha") = consulta.Rows.Item(i).Item("fecha")
            fila.Item("concepto") = consulta.Rows.Item(i).Item("concepto")

            ' For importes 100, -30 and 50 the rows come out as debe 100/haber 0, debe 0/haber 30
            ' and debe 50/haber 0, with saldo 100, 70 and 120; an importe of zero takes the else
            ' branch and fills both columns with 0.
            If consulta.Rows.Item(i).Item("importe") > 0 Then
                fila.Item("debe") = consulta.Rows.Item(i).Item("importe")
                fila.Item("haber") = 0
            Else
                fila.Item("debe") = 0
                ' The negative amount is stored as its absolute value, so haber always holds a
                ' non-negative number and the sign lives only in the running saldo.
                fila.Item("haber") = FormatNumber(Math.Abs(consulta.Rows.Item(i).Item("importe")))
            End If

            fila.Item("saldo") = saldoAcumulado
            tabla.Rows.Add(fila)
        Next

        ' When the query returns no rows, the table still has its five columns but no rows.
        Return tabla

    End Function


End Module
