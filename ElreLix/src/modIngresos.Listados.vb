' Fills prebuilt report classes with a caller-supplied DataTable plus header parameters, then
' either sends them to the printer chosen in impresorapredeterminada or exports them as PDF. Most
' listings come in pairs: a print routine, and a Pdf routine that also takes a path and an action
' string. "Guardar" writes the PDF to that path, while "Abrir" writes it to the temp folder and
' opens it through the shell. Header text comes from the main form's lbNombre and lbCif labels,
' from the date-range strings, and from the logo returned by modComunes.obtenerLogo. The invoice
' routines also turn rows of a separate totals table into up to four groups of tax parameters.
Imports ElreLix.InformesCrystal
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Module modIngresos


    ''' <summary>
    ''' Prints the rptListadoPresupuestos report once, straight to the printer with no preview. The
    ''' tabla argument must have at least one row, because the logo lookup reads its first row.
    ''' </summary>
    Friend Sub listadopresupuestos(tabla As DataTable, fechaDesde As String, fechaHasta As String)

        Dim oInforme As New rptListadoPresupuestos
        oInforme.SetDataSource(tabla)
        ' The logo is chosen by the idactividad of the first row only, so every row is assumed to
        ' share one activity. An empty table makes Rows(0) throw before anything is printed.
        oInforme.SetParameterValue("img", modComunes.obtenerLogo(CInt(tabla.Rows(0).Item("idactividad"))))
        oInforme.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        oInforme.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        oInforme.SetParameterValue("prmFechaDesde", fechaDesde)
        oInforme.SetParameterValue("prmFechaHasta", fechaHasta)
        ' The exercise year is derived from the start date alone: CDate parses fechaDesde under
        ' the current culture and Format keeps only the four-digit year. A fechaDesde that cannot
        ' be parsed as a date throws here.
        oInforme.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        ' The printer name is copied from the shared impresorapredeterminada settings, so the
        ' listing goes wherever that object currently points.
        oInforme.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        ' One copy, not collated; start and end page both 0 ask for the whole report.
        oInforme.PrintToPrinter(1, False, 0, 0)


    End Sub

    ''' <summary>
    ''' Builds the same report and parameters as listadopresupuestos, then acts on accion. Any
    ''' accion other than "Guardar" or "Abrir" exports nothing and only closes the report.
    ''' </summary>
    Friend Sub listadopresupuestosPdf(tabla As DataTable, fechaDesde As String, fechaHasta As String, ruta As String, accion As String)

        Dim diskOptions As New DiskFileDestinationOptions
        Dim formatOpts As New PdfRtfWordFormatOptions
        Dim oInforme As New rptListadoPresupuestos

        oInforme.SetDataSource(tabla)
        oInforme.SetParameterValue("img", modComunes.obtenerLogo(CInt(tabla.Rows(0).Item("idactividad"))))
        oInforme.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        oInforme.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        oInforme.SetParameterValue("prmFechaDesde", fechaDesde)
        oInforme.SetParameterValue("prmFechaHasta", fechaHasta)
        oInforme.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        ' The two branches differ in the target path and in error handling. "Guardar" lets export
        ' exceptions propagate to the caller, while "Abrir" catches them.
        Select Case accion
            ' The caller-given ruta is used as the full output path unchanged, so its folder must
            ' already exist and be writable.
            Case "Guardar"
                diskOptions.DiskFileName = ruta
                With oInforme.ExportOptions
                    .DestinationOptions = diskOptions
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With
                oInforme.Export()
            ' The caller's folder is ignored here. Only the file name is kept and placed in the
            ' user's temp folder, so "C:\x\listado.pdf" becomes Temp\listado.pdf, and an empty
            ' ruta becomes Temp\informe.pdf.
            Case "Abrir"
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileName(ruta)
                End If
                ' Writing onto a file name that is still open in a PDF viewer fails. That is why
                ' the export is wrapped here and reported as "close the previous document".
                Try
                    diskOptions.DiskFileName = ruta
                    With oInforme.ExportOptions
                        .DestinationOptions = diskOptions
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    oInforme.Export()
                Catch ex As Exception
                    ' The report is closed before the early exit, because the final Close below is
                    ' skipped on this path.
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", MsgBoxStyle.Information, "Aviso")
                    oInforme.Close()
                    Exit Sub
                End Try
                ' UseShellExecute hands the file to whatever program Windows associates with .pdf.
                ' The routine does not wait for that program to finish.
                Dim proceso As New Process()
                proceso.StartInfo.CreateNoWindow = False
                proceso.StartInfo.FileName = ruta
                proceso.StartInfo.UseShellExecute = True

                proceso.Start()
        End Select

        ' Releases the report object on every normal path through the Select, including an
        ' unrecognised accion.
        oInforme.Close()

    End Sub

    ''' <summary>
    ''' Same flow as listadopresupuestos but with rptListadoProformas. The table again needs at
    ''' least one row for the logo lookup.
    ''' </summary>
    Friend Sub listadoProformas(tabla As DataTable, fechaDesde As String, fechaHasta As String)

        Dim oInforme As New rptListadoProformas
        oInforme.SetDataSource(tabla)
        oInforme.SetParameterValue("img", modComunes.obtenerLogo(CInt(tabla.Rows(0).Item("idactividad"))))
        oInforme.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        oInforme.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        oInforme.SetParameterValue("prmFechaDesde", fechaDesde)
        oInforme.SetParameterValue("prmFechaHasta", fechaHasta)
        oInforme.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        oInforme.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        oInforme.PrintToPrinter(1, False, 0, 0)


    End Sub

    ''' <summary>
    ''' PDF counterpart of listadoProformas. It follows the same "Guardar"/"Abrir" rules, with the
    ''' temp-folder path rewrite and the open-file error message.
    ''' </summary>
    Friend Sub listadoProformasPdf(tabla As DataTable, fechaDesde As String, fechaHasta As String, ruta As String, accion As String)

        Dim diskOptions As New DiskFileDestinationOptions
        Dim formatOpts As New PdfRtfWordFormatOptions
        Dim oInforme As New rptListadoProformas

        oInforme.SetDataSource(tabla)
        oInforme.SetParameterValue("img", modComunes.obtenerLogo(CInt(tabla.Rows(0).Item("idactividad"))))
        oInforme.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        oInforme.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        oInforme.SetParameterValue("prmFechaDesde", fechaDesde)
        oInforme.SetParameterValue("prmFechaHasta", fechaHasta)
        oInforme.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        Select Case accion
            Case "Guardar"
                diskOptions.DiskFileName = ruta
                With oInforme.ExportOptions
                    .DestinationOptions = diskOptions
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With
                oInforme.Export()
            Case "Abrir"
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileName(ruta)
                End If
                Try
                    diskOptions.DiskFileName = ruta
                    With oInforme.ExportOptions
                        .DestinationOptions = diskOptions
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    oInforme.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", MsgBoxStyle.Information, "Aviso")
                    oInforme.Close()
                    Exit Sub
                End Try
                Dim proceso As New Process()
                proceso.StartInfo.CreateNoWindow = False
                proceso.StartInfo.FileName = ruta
                proceso.StartInfo.UseShellExecute = True

                proceso.Start()
        End Select

        oInforme.Close()

    End Sub


    ''' <summary>
    ''' Prints rptListadoFacturas with the usual header parameters plus tax summary slots filled
    ''' from tbTotales. Each totals row is expected to carry bases, iva, cuotasIva, recargo,
    ''' retencion and cuotasRetencion columns.
    ''' </summary>
    Public Sub listadoFacturas(tabla As DataTable, tbTotales As DataTable, fechaDesde As String, fechaHasta As String)
        ' These accumulators are reused for every summary slot and reset at the top of each pass.
        Dim bases As Double = 0, iva As Double = 0, cuotasIva As Double = 0, recargo As Double = 0, cuotasRe As Double = 0, retencion As Double = 0, cuotasRet As Double = 0

        Dim oInforme As New rptListadoFacturas
        oInforme.SetDataSource(tabla)
        oInforme.SetParameterValue("img", modComunes.obtenerLogo(CInt(tabla.Rows(0).Item("idactividad"))))
        oInforme.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        oInforme.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        oInforme.SetParameterValue("prmFechaDesde", fechaDesde)
        oInforme.SetParameterValue("prmFechaHasta", fechaHasta)
        oInforme.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        ' Runs five passes but the Select below only has cases 0 to 3, so only the first four
        ' tbTotales rows reach the report. The fifth pass computes values that are never passed
        ' on.
        For i As Integer = 0 To 4
            ' Resetting first means a missing row, or a row without surcharge, yields zeros
            ' instead of inheriting the previous slot's numbers. With two totals rows, slots 3 and
            ' 4 are set to 0.
            bases = 0
            iva = 0
            cuotasIva = 0
            recargo = 0
            cuotasRe = 0
            retencion = 0
            cuotasRet = 0

            ' Guards against fewer totals rows than slots, so an empty tbTotales still prints,
            ' with every slot at zero.
            If i < tbTotales.Rows.Count Then
                bases = CDbl(tbTotales.Rows(i).Item("bases"))
                iva = CDbl(tbTotales.Rows(i).Item("iva"))
                cuotasIva = CDbl(tbTotales.Rows(i).Item("cuotasIva"))
                ' The stored recargo is only a flag here, compared late-bound against 0. When it
                ' is non-zero, the rate shown is looked up again instead of read from the row.
                If tbTotales.Rows(i).Item("recargo") <> 0 Then
                    ' The surcharge rate is fetched by recargoValor for the row's VAT rate and for
                    ' today's date, so it does not depend on the fechaDesde–fechaHasta range.
                    ' CDate of the short date string drops the time of day before formatoFechaDb
                    ' formats it.
                    recargo = CDbl(recargoValor(iva, formatoFechaDb(CDate(DateTime.Now.ToShortDateString)), CStr(0)))
                    ' The surcharge amount is recomputed as base times rate over 100, then rounded
                    ' by FormatNumber to the regional number of decimals and parsed back with
                    ' CDbl. A base of 200 at a rate of 1.4 gives 2.8.
                    cuotasRe = CDbl(FormatNumber(bases * recargo / 100, , , , ))
                End If
                ' Withholding rate and amount are taken from the row as stored, unlike the
                ' surcharge.
                retencion = CDbl(tbTotales.Rows(i).Item("retencion"))
                cuotasRet = CDbl(tbTotales.Rows(i).Item("cuotasRetencion"))
            End If
            ' Slot i maps to parameter names ending in i+1. Adding a fifth slot needs both a new
            ' Case and matching parameters in the report.
            Select Case i
                Case 0
                    oInforme.SetParameterValue("prmBase1", bases)
                    oInforme.SetParameterValue("prmTipoIva1", iva)
                    oInforme.SetParameterValue("prmCuotaIva1", cuotasIva)
                    oInforme.SetParameterValue("prmTipoRe1", recargo)
                    oInforme.SetParameterValue("prmCuotaRe1", cuotasRe)
                    oInforme.SetParameterValue("prmTipoRet1", retencion)
                    oInforme.SetParameterValue("prmCuotaRet1", cuotasRet)
                Case 1
                    oInforme.SetParameterValue("prmBase2", bases)
                    oInforme.SetParameterValue("prmTipoIva2", iva)
                    oInforme.SetParameterValue("prmCuotaIva2", cuotasIva)
                    oInforme.SetParameterValue("prmTipoRe2", recargo)
                    oInforme.SetParameterValue("prmCuotaRe2", cuotasRe)
                    oInforme.SetParameterValue("prmTipoRet2", retencion)
                    oInforme.SetParameterValue("prmCuotaRet2", cuotasRet)
                Case 2
                    oInforme.SetParameterValue("prmBase3", bases)
                    oInforme.SetParameterValue("prmTipoIva3", iva)
                    oInforme.SetParameterValue("prmCuotaIva3", cuotasIva)
                    oInforme.SetParameterValue("prmTipoRe3", recargo)
                    oInforme.SetParameterValue("prmCuotaRe3", cuotasRe)
                    oInforme.SetParameterValue("prmTipoRet3", retencion)
                    oInforme.SetParameterValue("prmCuotaRet3", cuotasRet)
                Case 3
                    oInforme.SetParameterValue("prmBase4", bases)
                    oInforme.SetParameterValue("prmTipoIva4", iva)
                    oInforme.SetParameterValue("prmCuotaIva4", cuotasIva)
                    oInforme.SetParameterValue("prmTipoRe4", recargo)
                    oInforme.SetParameterValue("prmCuotaRe4", cuotasRe)
                    oInforme.SetParameterValue("prmTipoRet4", retencion)
                    oInforme.SetParameterValue("prmCuotaRet4", cuotasRet)
            End Select
        Next
        ' Printer selection and output match the other print routines. The report is sent only
        ' after all summary parameters are set.
        oInforme.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        oInforme.PrintToPrinter(1, False, 0, 0)


    End Sub

    ''' <summary>
    ''' PDF counterpart of listadoFacturas. It fills the same four summary slots from tbTotales
    ''' before exporting with the shared "Guardar"/"Abrir" handling.
    ''' </summary>
    Public Sub listadoFacturasPdf(tabla As DataTable, tbTotales As DataTable, fechaDesde As String, fechaHasta As String, ruta As String, accion As String)
        Dim bases As Double = 0, iva As Double = 0, cuotasIva As Double = 0, recargo As Double = 0, cuotasRe As Double = 0, retencion As Double = 0, cuotasRet As Double = 0
        Dim diskOptions As New DiskFileDestinationOptions
        Dim formatOpts As New PdfRtfWordFormatOptions
        Dim oInforme As New rptListadoFacturas

        oInforme.SetDataSource(tabla)
        oInforme.SetParameterValue("img", modComunes.obtenerLogo(CInt(tabla.Rows(0).Item("idactividad"))))
        oInforme.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        oInforme.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        oInforme.SetParameterValue("prmFechaDesde", fechaDesde)
        oInforme.SetParameterValue("prmFechaHasta", fechaHasta)
        oInforme.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))

        ' Same five-pass, four-slot loop as the print version. A change to the tax logic has to be
        ' made in both routines to keep printed and PDF listings equal.
        For i As Integer = 0 To 4
            bases = 0
            iva = 0
            cuotasIva = 0
            recargo = 0
            cuotasRe = 0
            retencion = 0
            cuotasRet = 0

            If i < tbTotales.Rows.Count Then
                bases = CDbl(tbTotales.Rows(i).Item("bases"))
                iva = CDbl(tbTotales.Rows(i).Item("iva"))
                cuotasIva = CDbl(tbTotales.Rows(i).Item("cuotasIva"))
                ' As in listadoFacturas, a non-zero recargo flag triggers a fresh rate lookup for
                ' today's date and a rounded recomputation of the amount.
                If tbTotales.Rows(i).Item("recargo") <> 0 Then
                    recargo = CDbl(recargoValor(iva, formatoFechaDb(CDate(DateTime.Now.ToShortDateString)), CStr(0)))
                    cuotasRe = CDbl(FormatNumber(bases * recargo / 100, , , , ))
                End If
                retencion = CDbl(tbTotales.Rows(i).Item("retencion"))
                cuotasRet = CDbl(tbTotales.Rows(i).Item("cuotasRetencion"))
            End If
            Select Case i
                Case 0
                    oInforme.SetParameterValue("prmBase1", bases)
                    oInforme.SetParameterValue("prmTipoIva1", iva)
                    oInforme.SetParameterValue("prmCuotaIva1", cuotasIva)
                    oInforme.SetParameterValue("prmTipoRe1", recargo)
                    oInforme.SetParameterValue("prmCuotaRe1", cuotasRe)
                    oInforme.SetParameterValue("prmTipoRet1", retencion)
                    oInforme.SetParameterValue("prmCuotaRet1", cuotasRet)
                Case 1
                    oInforme.SetParameterValue("prmBase2", bases)
                    oInforme.SetParameterValue("prmTipoIva2", iva)
                    oInforme.SetParameterValue("prmCuotaIva2", cuotasIva)
                    oInforme.SetParameterValue("prmTipoRe2", recargo)
                    oInforme.SetParameterValue("prmCuotaRe2", cuotasRe)
                    oInforme.SetParameterValue("prmTipoRet2", retencion)
                    oInforme.SetParameterValue("prmCuotaRet2", cuotasRet)
                Case 2
                    oInforme.SetParameterValue("prmBase3", bases)
                    oInforme.SetParameterValue("prmTipoIva3", iva)
                    oInforme.SetParameterValue("prmCuotaIva3", cuotasIva)
                    oInforme.SetParameterValue("prmTipoRe3", recargo)
                    oInforme.SetParameterValue("prmCuotaRe3", cuotasRe)
                    oInforme.SetParameterValue("prmTipoRet3", retencion)
                    oInforme.SetParameterValue("prmCuotaRet3", cuotasRet)
                Case 3
                    oInforme.SetParameterValue("prmBase4", bases)
                    oInforme.SetParameterValue("prmTipoIva4", iva)
                    oInforme.SetParameterValue("prmCuotaIva4", cuotasIva)
                    oInforme.SetParameterValue("prmTipoRe4", recargo)
                    oInforme.SetParameterValue("prmCuotaRe4", cuotasRe)
                    oInforme.SetParameterValue("prmTipoRet4", retencion)
                    oInforme.SetParameterValue("prmCuotaRet4", cuotasRet)
            End Select
        Next
        ' Export starts only after every parameter is set; an unset report parameter would
        ' otherwise have no value when the PDF is generated.
        Select Case accion
            Case "Guardar"
                diskOptions.DiskFileName = ruta
                With oInforme.ExportOptions
                    .DestinationOptions = diskOptions
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With
                oInforme.Export()
            Case "Abrir"
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileName(ruta)
                End If
                Try
                    diskOptions.DiskFileName = ruta
                    With oInforme.ExportOptions
                        .DestinationOptions = diskOptions
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    oInforme.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", MsgBoxStyle.Information, "Aviso")
                    oInforme.Close()
                    Exit Sub
                End Try
                Dim proceso As New Process()
                proceso.StartInfo.CreateNoWindow = False
                proceso.StartInfo.FileName = ruta
                proceso.StartInfo.UseShellExecute = True

                proceso.Start()
        End Select

        oInforme.Close()

    End Sub

    ''' <summary>
    ''' Prints rptListadoClientes with only the logo and company header; there is no date range or
    ''' exercise year.
    ''' </summary>
    Public Sub listadoClientes(tabla As DataTable)

        Dim oInforme As New rptListadoClientes
        oInforme.SetDataSource(tabla)
        ' The logo is requested with 0 instead of a row's idactividad, so the first row is never
        ' read and an empty table does not fail here.
        oInforme.SetParameterValue("img", modComunes.obtenerLogo(0))
        oInforme.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        oInforme.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        oInforme.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        oInforme.PrintToPrinter(1, False, 0, 0)


    End Sub

    ''' <summary>
    ''' PDF counterpart of listadoClientes, with the same header and the shared "Guardar"/"Abrir"
    ''' behaviour.
    ''' </summary>
    Public Sub listadoClientesPdf(tabla As DataTable, ruta As String, accion As String)

        Dim diskOptions As New DiskFileDestinationOptions
        Dim formatOpts As New PdfRtfWordFormatOptions
        Dim oInforme As New rptListadoClientes

        oInforme.SetDataSource(tabla)
        oInforme.SetParameterValue("img", modComunes.obtenerLogo(0))
        oInforme.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        oInforme.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)

        Select Case accion
            Case "Guardar"
                diskOptions.DiskFileName = ruta
                With oInforme.ExportOptions
                    .DestinationOptions = diskOptions
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With
                oInforme.Export()
            Case "Abrir"
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileName(ruta)
                End If
                Try
                    diskOptions.DiskFileName = ruta
                    With oInforme.ExportOptions
                        .DestinationOptions = diskOptions
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    oInforme.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", MsgBoxStyle.Information, "Aviso")
                    oInforme.Close()
                    Exit Sub
                End Try
                Dim proceso As New Process()
                proceso.StartInfo.CreateNoWindow = False
                proceso.StartInfo.FileName = ruta
                proceso.StartInfo.UseShellExecute = True

                proceso.Start()
        End Select

        oInforme.Close()

    End Sub


    ''' <summary>
    ''' Prints rptListadoProductos with the logo and company header only, like listadoClientes.
    ''' </summary>
    Public Sub listadoProductos(tabla As DataTable)

        Dim oInforme As New rptListadoProductos
        oInforme.SetDataSource(tabla)
        oInforme.SetParameterValue("img", modComunes.obtenerLogo(0))
        oInforme.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        oInforme.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        oInforme.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        oInforme.PrintToPrinter(1, False, 0, 0)


    End Sub

    ''' <summary>
    ''' PDF counterpart of listadoProductos. Here too, "Abrir" keeps only the file name of ruta and
    ''' writes the file under the temp folder.
    ''' </summary>
    Public Sub listadoProductosPdf(tabla As DataTable, ruta As String, accion As String)

        Dim diskOptions As New DiskFileDestinationOptions
        Dim formatOpts As New PdfRtfWordFormatOptions
        Dim oInforme As New rptListadoProductos

        oInforme.SetDataSource(tabla)
        oInforme.SetParameterValue("img", modComunes.obtenerLogo(0))
        oInforme.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        oInforme.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)

        Select Case accion
            Case "Guardar"
                diskOptions.DiskFileName = ruta
                With oInforme.ExportOptions
                    .DestinationOptions = diskOptions
                    .ExportFormatType = ExportFormatType.PortableDocFormat
                    .ExportDestinationType = ExportDestinationType.DiskFile
                End With
                oInforme.Export()
            Case "Abrir"
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & System.IO.Path.GetFileName(ruta)
                End If
                Try
                    diskOptions.DiskFileName = ruta
                    With oInforme.ExportOptions
                        .DestinationOptions = diskOptions
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                        .ExportDestinationType = ExportDestinationType.DiskFile
                    End With
                    oInforme.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", MsgBoxStyle.Information, "Aviso")
                    oInforme.Close()
                    Exit Sub
                End Try
                Dim proceso As New Process()
                proceso.StartInfo.CreateNoWindow = False
                proceso.StartInfo.FileName = ruta
                proceso.StartInfo.UseShellExecute = True

                proceso.Start()
        End Select

        oInforme.Close()

    End Sub


    ''' <summary>
    ''' Prints rptListadoRecibos. It takes a date range but, unlike the budget and invoice listings,
    ''' uses the fixed logo 0, so its table is never indexed directly.
    ''' </summary>
    Public Sub listadoRecibos(tabla As DataTable, fechaDesde As String, fechaHasta As String)

        Dim oInforme As New rptListadoRecibos
        oInforme.SetDataSource(tabla)
        oInforme.SetParameterValue("img", modComunes.obtenerLogo(0))
        oInforme.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        oInforme.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        oInforme.SetParameterValue("prmFechaDesde", fechaDesde)
        oInforme.SetParameterValue("prmFechaHasta", fechaHasta)
        ' The exercise year again comes from fechaDesde only, so a range spanning two years is
        ' labelled with the first one.
        oInforme.SetParameterValue("prmEjercicio", Format(CDate(fechaDesde), "yyyy"))
        oInforme.PrintOptions.PrinterName = impresorapredeterminada.PrinterName

        oInforme.PrintToPrinter(1, False, 0, 0)


    End Sub


End Module
