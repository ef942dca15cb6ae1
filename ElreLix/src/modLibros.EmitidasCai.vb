' Exports a table of issued invoices to a new Excel workbook and saves it under a per-company,
' per-year "cai" folder, then opens that folder in Explorer. A header row is written first, then
' one row per DataTable row. Each row's tax-ID is split into a country prefix and the rest, and a
' type code is sorted into one of two columns. The progress form advances once per row. A
' Try/Finally around the sheet work makes sure the workbook is closed, Excel is quit and the COM
' objects are released, even if the export fails.
Partial Module modLibros
    Friend Sub ExportarFacturasEmitidasExcelCai(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal actividad As String, ByVal totalBase As Double, ByVal totaliva As Double, ByVal totalRe As Double, ByVal totalRet As Double, ByVal totalTotal As Double, ByVal frmProgreso As frmProgreso)

        Dim tablaImpuestos As New DataTable("impuestos")
        Dim col1 As New DataColumn("iva")
        col1.DataType = System.Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(col1)
        Dim col2 As New DataColumn("re")
        col2.DataType = System.Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(col2)
        Dim col3 As New DataColumn("retencion")
        col3.DataType = System.Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(col3)
        Dim dr As DataRow = tablaImpuestos.NewRow
        Dim tablaRetenciones As New DataTable("retenciones")
        Dim col As New DataColumn("retencion")
        col.DataType = System.Type.GetType("System.Decimal")
        tablaRetenciones.Columns.Add(col)
        Dim drr As DataRow = tablaRetenciones.NewRow

        ' The base folder is the application directory unless the control record's
        ' "almacenamiento_archivos" field is non-null and non-empty. The company subfolder is then
        ' appended, giving e.g. "<base>\archivo\emp_7" for company 7.
        Dim rutaAccesoArchivo As String = My.Application.Info.DirectoryPath
        If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos") <> "" Then
            rutaAccesoArchivo = RWCONTROL("almacenamiento_archivos")
        End If
        rutaAccesoArchivo = rutaAccesoArchivo & "\archivo\emp_" & IDEMPRESAACTIVA

        'primero miramos el año
        Dim anyo As Integer
        ' Only the year of the start date picks the folder, so a range that spans two years is
        ' saved under the first year. CDate throws if fechaDesde does not parse as a date.
        anyo = CDate(fechaDesde).Year

        'crear directorio. si existe no lo crea
        Dim nombre As String = Date.Now.ToString("yyyyMMddHHmmss")
        rutaAccesoArchivo = rutaAccesoArchivo & "\" & anyo & "\cai"
        ' CreateDirectory also creates any missing parent folders and does nothing if the path
        ' already exists.
        IO.Directory.CreateDirectory(rutaAccesoArchivo)


        'creamos el libro excel
        Dim xlapp As Microsoft.Office.Interop.Excel.Application = CrearExcel()
        Dim libroTrabajo As Microsoft.Office.Interop.Excel.Workbook = xlapp.Workbooks.Add()
        Dim hojaTrabajo As Microsoft.Office.Interop.Excel.Worksheet = libroTrabajo.Worksheets(1)
        Try

        ' Row 1 holds the headers; data starts at row 2, so data row i goes to sheet row i + 2.
        Dim filaExcel As Integer = 1
        With hojaTrabajo
            .Range("A" & filaExcel).Value = "Serie"
            .Range("A" & filaExcel).ColumnWidth = 10
            .Range("B" & filaExcel).Value = "Núm. de factura"
            .Range("B" & filaExcel).ColumnWidth = 14
            .Range("C" & filaExcel).Value = "Fecha de entrada"
            .Range("C" & filaExcel).ColumnWidth = 12
            .Range("D" & filaExcel).Value = "Fecha de factura"
            .Range("D" & filaExcel).ColumnWidth = 12
            .Range("E" & filaExcel).Value = "Pais"
            .Range("E" & filaExcel).ColumnWidth = 10
            .Range("F" & filaExcel).Value = "NIF"
            .Range("F" & filaExcel).ColumnWidth = 13
            .Range("G" & filaExcel).Value = "Nombre deudor"
            .Range("G" & filaExcel).ColumnWidth = 40
            .Range("H" & filaExcel).Value = "C.P."
            .Range("H" & filaExcel).ColumnWidth = 10
            .Range("I" & filaExcel).Value = "Importe BI 1"
            .Range("I" & filaExcel).ColumnWidth = 13
            .Range("J" & filaExcel).Value = "% IVA 1"
            .Range("J" & filaExcel).ColumnWidth = 13
            .Range("K" & filaExcel).Value = "IRPF"
            .Range("K" & filaExcel).ColumnWidth = 13
            .Range("L" & filaExcel).Value = "% RE 1"
            .Range("L" & filaExcel).ColumnWidth = 13
            .Range("M" & filaExcel).Value = "Tipo base exenta"
            .Range("M" & filaExcel).ColumnWidth = 13
            .Range("N" & filaExcel).Value = "Tipo operacion (340)"
            .Range("N" & filaExcel).ColumnWidth = 13
            .Range("O" & filaExcel).Value = "Suplidos"
            .Range("O" & filaExcel).ColumnWidth = 13
            .Range("P" & filaExcel).Value = "Importe IVA 1"
            .Range("P" & filaExcel).ColumnWidth = 13
            .Range("Q" & filaExcel).Value = "Importe RE 1"
            .Range("Q" & filaExcel).ColumnWidth = 13
            .Range("R" & filaExcel).Value = "Cuota IRPF"
            .Range("R" & filaExcel).ColumnWidth = 13
            .Range("S" & filaExcel).Value = "Total factura"
            .Range("S" & filaExcel).ColumnWidth = 13

            ' Bordes
            .Range("A" & filaExcel & ":S" & filaExcel).Font.Bold = True
            .Range("A" & filaExcel & ":S" & filaExcel).BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous, Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic, Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)

            'C D F
            .Columns("C").NumberFormat = "@"
            .Columns("D").NumberFormat = "@"
            .Columns("F").NumberFormat = "@"

        End With
        filaExcel += 1
        Dim serie As String = "ES"
        Dim cif As String
        Dim tipoiva As Double
        Dim tipo As String
        Dim serviciosexentosintra As String
        Dim serviciosexentosinversion As String

        'rellenamos datos
        For i As Integer = 0 To tabla.Rows.Count - 1
            serie = "ES"
            ' A two-letter start is treated as a country prefix. "FR12345" gives country "FR" and
            ' NIF "12345". "B1234567" has a digit second, so it keeps "ES" and the full value.
            cif = tabla.Rows(i).Item("cif")
            If cif <> "" Then
                If cif.Length > 1 AndAlso Char.IsLetter(cif(0)) = True AndAlso Char.IsLetter(cif(1)) = True Then
                    serie = cif.Substring(0, 2)
                    cif = cif.Substring(2)
                End If
            End If
            ' A null VAT rate is written as 0.
            tipoiva = 0.0
            If Not IsDBNull(tabla.Rows(i).Item("tipoiva")) Then
                tipoiva = tabla.Rows(i).Item("tipoiva")
            End If
            serviciosexentosintra = ""
            serviciosexentosinversion = ""
            tipo = ""
            If Not IsDBNull(tabla.Rows(i).Item("tipo")) Then
                tipo = tabla.Rows(i).Item("tipo")
            End If
            ' With no type, a negative base marks the row "D" in column N. The types E, x, N and I
            ' (case-sensitive) are copied to column M. Any other type leaves both columns blank.
            If tipo = "" Then
                If tabla.Rows(i).Item("base") < 0 Then
                    serviciosexentosinversion = "D"
                End If
            ElseIf tipo = "E" OrElse tipo = "x" OrElse tipo = "N" OrElse tipo = "I" Then
                serviciosexentosintra = tipo
            End If
            With hojaTrabajo
                ' Column A is always left blank; the country code goes to column E.
                .Range("A" & filaExcel).Value = ""
                .Range("B" & filaExcel).Value = tabla.Rows(i).Item("numero")
                .Range("B" & filaExcel).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlRight

                ' Columns C and D both take the row's "fecha", written as a culture-dependent
                ' short date string into the text-formatted columns.
                .Range("C" & filaExcel).Value = CDate(tabla.Rows(i).Item("fecha")).ToShortDateString
                .Range("C" & filaExcel).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlLeft

                .Range("D" & filaExcel).Value = CDate(tabla.Rows(i).Item("fecha")).ToShortDateString
                .Range("D" & filaExcel).HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlLeft

                .Range("E" & filaExcel).Value = serie
                .Range("F" & filaExcel).Value = cif

                .Range("G" & filaExcel).Value = tabla.Rows(i).Item("cliente")

                .Range("H" & filaExcel).Value = tabla.Rows(i).Item("cp")

                .Range("I" & filaExcel).Value = tabla.Rows(i).Item("base")
                .Range("I" & filaExcel).NumberFormat = "###0.00"

                .Range("J" & filaExcel).Value = tipoiva
                .Range("J" & filaExcel).NumberFormat = "###0.00"

                .Range("K" & filaExcel).Value = tabla.Rows(i).Item("tiporet")
                .Range("K" & filaExcel).NumberFormat = "###0.00"


                .Range("L" & filaExcel).Value = tabla.Rows(i).Item("tipore")
                .Range("L" & filaExcel).NumberFormat = "###0.00"

                .Range("M" & filaExcel).Value = serviciosexentosintra
                .Range("N" & filaExcel).Value = serviciosexentosinversion
                ' The "Suplidos" column is always 0 for every row.
                .Range("O" & filaExcel).Value = 0
                .Range("O" & filaExcel).NumberFormat = "###0.00"
                .Range("P" & filaExcel).Value = tabla.Rows(i).Item("cuotaiva")
                .Range("P" & filaExcel).NumberFormat = "###0.00"
                .Range("Q" & filaExcel).Value = tabla.Rows(i).Item("cuotare")
                .Range("Q" & filaExcel).NumberFormat = "###0.00"
                ' The sign of "coutaret" is flipped, so a withholding of 15.00 appears as -15.00.
                .Range("R" & filaExcel).Value = -tabla.Rows(i).Item("coutaret")
                .Range("R" & filaExcel).NumberFormat = "###0.00"

                .Range("S" & filaExcel).Value = tabla.Rows(i).Item("total")
                .Range("S" & filaExcel).NumberFormat = "###0.00"

            End With
            filaExcel += 1
            'barra progreso
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)
        Next
        ' The save sits inside the Try after the loop, so if a row throws, nothing is saved and
        ' the Finally still closes Excel.
        libroTrabajo.SaveAs(Filename:=rutaAccesoArchivo & "\" & nombre & "_emitidas", FileFormat:=Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal)

        Finally
        ' False closes without a save prompt; the workbook is saved above when the export completes.
        libroTrabajo.Close(False)
        xlapp.Quit()
        'limpiamos
        System.Runtime.InteropServices.Marshal.ReleaseComObject(hojaTrabajo)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(libroTrabajo)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlapp)
        hojaTrabajo = Nothing
        libroTrabajo = Nothing
        xlapp = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try
        ' Because this comes after the Try block, the folder opens only when the export completed
        ' without an exception.
        Process.Start("explorer.exe", rutaAccesoArchivo)

    End Sub


End Module
