' Reports a company's unresolved accounting incidents. One routine counts the pending entries in
' the company database to raise or clear a notice for the office. The other routines present a
' caller-supplied incident table in one of three ways: printed through the rptIncidencias report,
' exported to a PDF file, or written into a new Excel workbook. The print and PDF paths fill the
' same three report parameters, and the company name and CIF always come from the labels on the
' main form.
Imports System.Data.OleDb.OleDbConnection
Imports ElreLix.InformesCrystal
Imports Microsoft.Office.Interop.Excel

Module modIncidencias

    ''' <summary>
    ''' Built once for the module and read only for its printer name, so printing goes to the
    ''' machine's default printer.
    ''' </summary>
    Private impresorapredeterminada As New System.Drawing.Printing.PrinterSettings

    ''' <summary>
    ''' Avisa al despacho, en sus notificaciones, de que la empresa activa tiene incidencias contables
    ''' sin resolver; si ya no le queda ninguna, quita el aviso.
    ''' </summary>
    Friend Sub notificarIncidencias()
        ' In SQL a NULL incidencia fails the <> '' test, so only entries with incidencia text and
        ' no solution are counted.
        If CInt(modConexionServer.consultar("SELECT COUNT(id) FROM cont_apuntes WHERE incidencia <> '' AND solucionIncidencia IS NULL", bdEmpresaServer).Rows(0)(0)) > 0 Then
            notificarDespacho("Incidencias contables")
        Else
            eliminarNotificacionDespacho("Incidencias contables")
        End If
    End Sub

    Friend Sub imprimir(tabla As DataTable)
        Dim informe As New rptIncidencias()
        informe.SetDataSource(tabla)

        informe.SetParameterValue("img", obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)
        informe.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        ' Prints one uncollated copy; the 0, 0 page range prints all pages.
        informe.PrintToPrinter(1, False, 0, 0)
        ' Closes the report document once it has been sent to the printer.
        informe.Close()
    End Sub

    Friend Sub pdf(tabla As DataTable, ruta As String)
        Dim DiskDest As New InformesCrystal.DiskFileDestinationOptions
        Dim PDFFormat As New InformesCrystal.PdfRtfWordFormatOptions
        Dim informe As New rptIncidencias
        informe.SetDataSource(tabla)
        informe.SetParameterValue("img", obtenerLogo(0))
        informe.SetParameterValue("prmNombreEmpresa", frmPrincipal.lbNombre.Text)
        informe.SetParameterValue("prmCifEmpresa", frmPrincipal.lbCif.Text)

        ' The file is written to the path the caller supplies in ruta.
        DiskDest.DiskFileName = ruta
        With informe.ExportOptions
            .DestinationOptions = DiskDest
            .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
            .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
        End With
        informe.Export()
        informe.Close()
    End Sub

    Friend Sub exportarExcel(tbIncidencias As DataTable)

        ' The sheet is filled row by row, with i as the current row: the title goes in row 1, the
        ' company in row 2, the headers in row 4 after skipping a row, and the data from row 5.
        Dim aplicacion As Application = CrearExcel()
        Dim libros_trabajo As Workbook
        Dim hoja_trabajo As Worksheet

        libros_trabajo = aplicacion.Workbooks.Add
        hoja_trabajo = libros_trabajo.Worksheets.Item(1)
        Dim i As Integer = 1
        With hoja_trabajo.Range("A" & i & ":E" & i)
            .Merge(True)
            .Value = "Incidencias contables"
            .Font.Bold = True
            .Font.Size = 18
            .HorizontalAlignment = Constants.xlCenter
        End With
        i += 1
        With hoja_trabajo
            .Range("A" & i).Value = "Empresa:"
            With .Range("B" & i)
                .Value = frmPrincipal.lbCif.Text & "  " & frmPrincipal.lbNombre.Text
                .Font.Bold = True
            End With
        End With
        i += 2
        With hoja_trabajo

            .Range("A" & i).Value = "Fecha"
            .Range("A" & i).ColumnWidth = 12

            .Range("B" & i).Value = "Cuenta"
            .Range("B" & i).ColumnWidth = 60

            .Range("C" & i).Value = "Concepto"
            .Range("C" & i).ColumnWidth = 40

            .Range("D" & i).Value = "Importe"
            .Range("D" & i).ColumnWidth = 13

            .Range("E" & i).Value = "Notas"
            .Range("E" & i).ColumnWidth = 100

            .Range("A" & i & ":" & "E" & i).Font.Bold = True
            .Range("A" & i & ":" & "E" & i).BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium)
            ' Column A is stored as text so the short-date strings written below stay as formatted
            ' and Excel doesn't convert them.
            .Columns("A").NumberFormat = "@"

        End With

        i += 1

        For linea As Integer = 0 To tbIncidencias.Rows.Count - 1
            With hoja_trabajo

                .Range("A" & i).Value = CDate(tbIncidencias.Rows(linea)("fecha")).ToShortDateString
                .Range("C" & i).HorizontalAlignment = Constants.xlLeft
                .Range("B" & i).Value = tbIncidencias.Rows(linea)("cuenta")
                .Range("C" & i).Value = tbIncidencias.Rows(linea)("concepto")

                ' A cobro_factura row negates importe and is shown green, so 150 becomes -150.00.
                ' A pago_factura row keeps importe and is shown red. Any other value leaves column
                ' D blank in the default colour.
                Select Case CStr(tbIncidencias.Rows(linea)("incidencia"))
                    Case "cobro_factura"
                        .Range("D" & i).Value = -tbIncidencias.Rows(linea)("importe")

                        .Range("A" & i & ":" & "E" & i).Font.Color = ColorTranslator.ToOle(System.Drawing.Color.ForestGreen)
                    Case "pago_factura"
                        .Range("A" & i & ":" & "E" & i).Font.Color = ColorTranslator.ToOle(System.Drawing.Color.Red)
                        .Range("D" & i).Value = tbIncidencias.Rows(linea)("importe")

                End Select
                ' Two decimals with no thousands separator, so 1234.5 shows as 1234.50.
                .Range("D" & i).NumberFormat = "###0.00"
                .Range("E" & i).Value = tbIncidencias.Rows(linea)("notasIncidencia")
            End With
            i += 1
        Next
        ' The workbook is left open and unsaved in a visible Excel window; the lines after this
        ' only drop the local references.
        aplicacion.Application.Visible = True
        hoja_trabajo = Nothing
        aplicacion = Nothing
    End Sub
End Module
