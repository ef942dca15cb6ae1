' Exports issued invoices from a DataTable into a new Excel workbook with a fixed 32-column layout
' (A to AF) that holds up to three tax bases per invoice, and saves it under the company's archive
' folder for the year. The one procedure writes a bold header row, then walks the table rows in
' order. It opens a new sheet row whenever the invoice number changes and fills the second and
' third base slots from the following rows of the same invoice. The progress form moves once per
' table row, a Finally block releases the Excel COM objects, and Explorer then opens the output
' folder.
Partial Module modLibros

    Friend Sub ExportarFacturasEmitidasExcelCaiconta(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal actividad As String, ByVal totalBase As Double, ByVal totaliva As Double, ByVal totalRe As Double, ByVal totalRet As Double, ByVal totalTotal As Double, ByVal frmProgreso As frmProgreso)
        ' The base folder defaults to the application directory and is replaced only when
        ' RWCONTROL holds a non-null, non-empty almacenamiento_archivos value.
        Dim rutabase As String = My.Application.Info.DirectoryPath
        If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos") <> "" Then
            rutabase = RWCONTROL("almacenamiento_archivos")
        End If
        ' With base D:\datos and company 3, the final folder is
        ' D:\datos\archivo\emp_3\<year>\caiconta.
        Dim rutaArchivos = rutabase + "\archivo\emp_" & IDEMPRESAACTIVA
        ' The year comes from fechaDesde alone, so a range that spans two years is filed under the
        ' starting year; CDate throws if the string cannot be parsed as a date.
        Dim año As Integer = CDate(fechaDesde).Year
        ' The timestamp to the second becomes the file name prefix, so each export writes a new
        ' file rather than overwriting an earlier one.
        Dim fecha As String = DateTime.Now.ToString("yyyyMMddHHmmss")
        rutaArchivos += "\" & año & "\caiconta"
        ' CreateDirectory builds every missing level of the path and does nothing if the folder
        ' already exists.
        IO.Directory.CreateDirectory(rutaArchivos)

        Dim aplicacion As Microsoft.Office.Interop.Excel.Application = CrearExcel()
        Dim libro As Microsoft.Office.Interop.Excel.Workbook = aplicacion.Workbooks.Add()
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet = libro.Worksheets(1)
        ' The Try starts only once the application, workbook and sheet exist, so the Finally block
        ' always has all three objects to close and release.
        Try

        Dim numFila As Integer = 1
        With hoja
            .Range("A" & numFila).Value = "Orden"
            .Range("A" & numFila).ColumnWidth = 10
            .Range("B" & numFila).Value = "Núm. de factura"
            .Range("B" & numFila).ColumnWidth = 14
            .Range("C" & numFila).Value = "Fecha de entrada"
            .Range("C" & numFila).ColumnWidth = 12
            .Range("D" & numFila).Value = "Fecha de factura"
            .Range("D" & numFila).ColumnWidth = 12
            .Range("E" & numFila).Value = "Pais"
            .Range("E" & numFila).ColumnWidth = 10
            .Range("F" & numFila).Value = "NIF"
            .Range("F" & numFila).ColumnWidth = 13
            .Range("G" & numFila).Value = "Nombre deudor"
            .Range("G" & numFila).ColumnWidth = 40
            .Range("H" & numFila).Value = "C.P."
            .Range("H" & numFila).ColumnWidth = 10
            .Range("I" & numFila).Value = "Concepto"
            .Range("I" & numFila).ColumnWidth = 40
            .Range("J" & numFila).Value = "Importe BI 1"
            .Range("J" & numFila).ColumnWidth = 13
            .Range("K" & numFila).Value = "% IVA 1"
            .Range("K" & numFila).ColumnWidth = 13
            .Range("L" & numFila).Value = "Importe BI 2"
            .Range("L" & numFila).ColumnWidth = 13
            .Range("M" & numFila).Value = "% IVA 2"
            .Range("M" & numFila).ColumnWidth = 13
            .Range("N" & numFila).Value = "Importe BI 3"
            .Range("N" & numFila).ColumnWidth = 13
            .Range("O" & numFila).Value = "% IVA 3"
            .Range("O" & numFila).ColumnWidth = 13
            .Range("P" & numFila).Value = "IRPF"
            .Range("P" & numFila).ColumnWidth = 13
            .Range("Q" & numFila).Value = "Tipo operacion (340)"
            .Range("Q" & numFila).ColumnWidth = 13
            .Range("R" & numFila).Value = "Importe IVA 1"
            .Range("R" & numFila).ColumnWidth = 13
            .Range("S" & numFila).Value = "Importe IVA 2"
            .Range("S" & numFila).ColumnWidth = 13
            .Range("T" & numFila).Value = "Importe IVA 3"
            .Range("T" & numFila).ColumnWidth = 13
            .Range("U" & numFila).Value = "Cuota IRPF"
            .Range("U" & numFila).ColumnWidth = 13
            .Range("V" & numFila).Value = "Total factura"
            .Range("V" & numFila).ColumnWidth = 13
            .Range("W" & numFila).Value = "Cuenta BI 1"
            .Range("W" & numFila).ColumnWidth = 13
            .Range("X" & numFila).Value = "Cuenta BI 2"
            .Range("X" & numFila).ColumnWidth = 13
            .Range("Y" & numFila).Value = "Cuenta BI 3"
            .Range("Y" & numFila).ColumnWidth = 13
            .Range("Z" & numFila).Value = "Cuenta IVA 1"
            .Range("Z" & numFila).ColumnWidth = 13
            .Range("AA" & numFila).Value = "Cuenta IVA 2"
            .Range("AA" & numFila).ColumnWidth = 13
            .Range("AB" & numFila).Value = "Cuenta IVA 3"
            .Range("AB" & numFila).ColumnWidth = 13
            .Range("AC" & numFila).Value = "Cuenta IRPF"
            .Range("AC" & numFila).ColumnWidth = 13
            .Range("AD" & numFila).Value = "Cuenta contable deudor"
            .Range("AD" & numFila).ColumnWidth = 13
            .Range("AE" & numFila).Value = "Concepto deudor"
            .Range("AE" & numFila).ColumnWidth = 40
            .Range("AF" & numFila).Value = "Concepto contrapartida"
            .Range("AF" & numFila).ColumnWidth = 13
            .Range("A" & numFila & ":AF" & numFila).Font.Bold = True
            .Range("A" & numFila & ":AF" & numFila).BorderAround(LineStyle:=Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous, Weight:=Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium, ColorIndex:=Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            ' Text format keeps the short date strings and NIFs exactly as written, so Excel does
            ' not reinterpret dates or drop leading zeros.
            .Columns("C").NumberFormat = "@"
            .Columns("D").NumberFormat = "@"
            .Columns("F").NumberFormat = "@"
        End With

        Dim filas As Integer = tabla.Rows.Count
        ' Starting empty means the first table row always opens a new sheet row, unless its number
        ' is itself empty.
        Dim ultimaFactura As String = ""
        Dim ordden As Integer = 1
        Dim totalFactura As Double = 0
        ' numlinea counts the table rows seen for the current invoice and chooses which base slot
        ' a row fills.
        Dim numlinea As Integer = 1
        For i As Integer = 0 To filas - 1
            Dim base As Double = tabla.Rows(i)("base")
            Dim cuotaiva As Double = tabla.Rows(i)("cuotaiva")
            ' The retention amount is read from the column named coutaret.
            Dim retencion As Double = tabla.Rows(i)("coutaret")
            With hoja
                ' Grouping relies on rows of the same invoice being consecutive; if a number
                ' reappears later, it opens another sheet row with a new order value.
                If ultimaFactura <> tabla.Rows(i)("numero") Then
                    numlinea = 1
                    totalFactura = 0
                    numFila = numFila + 1
                    ultimaFactura = tabla.Rows(i)("numero")
                    ' The country defaults to ES and is taken from the NIF only when its first two
                    ' characters are letters, e.g. FR12345 gives FR and 12345, while B1234567
                    ' stays ES unchanged.
                    Dim paisCliente As String = "ES"
                    Dim cif As String = tabla.Rows(i)("cif")
                    If cif <> "" Then
                        If cif.Length > 1 AndAlso Char.IsLetter(cif(0)) AndAlso Char.IsLetter(cif(1)) Then
                            paisCliente = cif.Substring(0, 2)
                            cif = cif.Substring(2)
                        End If
                    End If

                    Dim claveOperacion As String = ""
                    Dim tipoFactura As String = ""
                    ' Only a null or empty tipo with a negative base sets the operation key to D;
                    ' every other case leaves column Q empty.
                    If Not IsDBNull(tabla.Rows(i)("tipo")) Then tipoFactura = tabla.Rows(i)("tipo")
                    If tipoFactura = "" Then
                        If tabla.Rows(i)("base") < 0 Then
                            claveOperacion = "D"
                        End If
                    ElseIf tipoFactura = "E" Then

                    ElseIf tipoFactura = "x" Then

                    ElseIf tipoFactura = "N" Then

                    ElseIf tipoFactura = "I" Then

                    End If

                    .Range("A" & numFila).Value = ordden
                    .Range("B" & numFila).Value = ultimaFactura
                    ' The entry date and the invoice date both come from the same fecha column.
                    .Range("C" & numFila).Value = CDate(tabla.Rows(i)("fecha")).ToShortDateString()
                    .Range("C" & numFila).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlLeft
                    .Range("D" & numFila).Value = CDate(tabla.Rows(i)("fecha")).ToShortDateString()
                    .Range("D" & numFila).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlLeft
                    .Range("E" & numFila).Value = paisCliente
                    .Range("F" & numFila).Value = cif
                    .Range("G" & numFila).Value = tabla.Rows(i)("cliente")
                    .Range("H" & numFila).Value = tabla.Rows(i)("cp")
                    ' The concept is cut to its first 30 characters.
                    .Range("I" & numFila).Value = Left(tabla.Rows(i)("concepto").ToString(), 30)
                    .Range("J" & numFila).Value = base
                    .Range("J" & numFila).NumberFormat = "###0.00"
                    .Range("K" & numFila).Value = tabla.Rows(i)("tipoiva")
                    .Range("K" & numFila).NumberFormat = "###0.00"
                    .Range("P" & numFila).Value = tabla.Rows(i)("tiporet")
                    .Range("P" & numFila).NumberFormat = "###0.00"
                    .Range("Q" & numFila).Value = claveOperacion
                    .Range("R" & numFila).Value = cuotaiva
                    .Range("R" & numFila).NumberFormat = "###0.00"
                    .Range("U" & numFila).Value = retencion
                    .Range("U" & numFila).NumberFormat = "###0.00"
                    .Range("W" & numFila).Value = tabla.Rows(i)("cuentaBi")
                    ' Column Z gets the account built by formatoCuentaContable from 477, the VAT
                    ' account for the first base slot.
                    .Range("Z" & numFila).Value = formatoCuentaContable("477")
                    ' The IRPF account is filled only when the row's withholding rate is above
                    ' zero.
                    If tabla.Rows(i)("tiporet") > 0 Then
                        .Range("AC" & numFila).Value = formatoCuentaContable("473")
                    End If
                    .Range("AD" & numFila).Value = tabla.Rows(i)("cuentaCliente")
                    ' For invoice A-15, the debtor concept reads "N/Fra. A-15 " followed by the
                    ' customer name.
                    .Range("AE" & numFila).Value = "N/Fra. " & ultimaFactura & " " & tabla.Rows(i)("cliente")
                    .Range("AF" & numFila).Value = tabla.Rows(i)("cliente")
                    ordden = ordden + 1
                Else
                    ' Later rows of the same invoice fill the second slot (L, M, S, X, AA) and
                    ' then the third (N, O, T, Y, AB); a fourth or later row fills no slot but
                    ' still adds to the total below.
                    numlinea = numlinea + 1
                    If numlinea = 2 Then
                        .Range("L" & numFila).Value = base
                        .Range("L" & numFila).NumberFormat = "###0.00"
                        .Range("M" & numFila).Value = tabla.Rows(i)("tipoiva")
                        .Range("M" & numFila).NumberFormat = "###0.00"
                        .Range("S" & numFila).Value = cuotaiva
                        .Range("S" & numFila).NumberFormat = "###0.00"
                        .Range("X" & numFila).Value = tabla.Rows(i)("cuentaBi")
                        .Range("AA" & numFila).Value = formatoCuentaContable("477")
                    ElseIf numlinea = 3 Then
                        .Range("N" & numFila).Value = base
                        .Range("N" & numFila).NumberFormat = "###0.00"
                        .Range("O" & numFila).Value = tabla.Rows(i)("tipoiva")
                        .Range("O" & numFila).NumberFormat = "###0.00"
                        .Range("T" & numFila).Value = cuotaiva
                        .Range("T" & numFila).NumberFormat = "###0.00"
                        .Range("Y" & numFila).Value = tabla.Rows(i)("cuentaBi")
                        .Range("AB" & numFila).Value = formatoCuentaContable("477")
                    End If
                End If
                ' The running total covers every row of the invoice: base 100 with VAT 21 and
                ' retention 0 gives 121, and a second row with 50 and 10.5 raises it to 181.5.
                totalFactura += CDbl(base) + CDbl(cuotaiva) + CDbl(retencion)
                ' Column V is rewritten after each row, so it ends up holding the sum of all the
                ' invoice's rows.
                .Range("V" & numFila).Value = totalFactura
                .Range("V" & numFila).NumberFormat = "###0.00"

            End With
            ' The progress bar moves once per table row, not once per sheet row.
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)
        Next

        ' The workbook is saved in the xlWorkbookNormal format, and Excel supplies the extension
        ' for that format.
        libro.SaveAs(rutaArchivos + "\" + fecha + "_emitidas", FileFormat:=Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal)
        Finally
        ' Close(False) discards unsaved changes, so if an error happens before SaveAs, no file is
        ' written.
        libro.Close(False)
        aplicacion.Quit()
        ' The sheet, workbook and application are released in that order, and the forced
        ' collection with pending finalizers lets the Excel process exit.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(hoja)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(libro)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(aplicacion)
        hoja = Nothing
        libro = Nothing
        aplicacion = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try
        ' Explorer is opened outside the Try, so it runs only when the export finished without an
        ' exception.
        Process.Start("explorer.exe", rutaArchivos)
    End Sub

End Module
