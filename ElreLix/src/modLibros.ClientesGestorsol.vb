' Two routines build Excel workbooks through COM automation, each following the same sequence:
' create a hidden Excel instance with CrearExcel, take its first worksheet, save, close, quit,
' release the COM objects, then force a garbage collection. ExportarFacturasEmitidasExcelContaplus
' makes a new timestamped folder under the company archive, advances the caller's progress bar
' once per invoice row, saves a workbook named dir there and opens the folder in Explorer.
' lineasClientesExcelGestorsol collapses invoice rows to one per client and writes each client as
' a fixed-width row of columns A to AO into a workbook named CLI in the given folder.
Partial Module modLibros


    Friend Sub ExportarFacturasEmitidasExcelContaplus(tabla As DataTable, fechaDesde As String, fechaHasta As String, actividad As String, totalBase As Double, totaliva As Double, totalRe As Double, totalRet As Double, totalTotal As Double, frmProgreso As frmProgreso)
        Dim rutaGestorFicheros As String = My.Application.Info.DirectoryPath
        ' The application folder is the default root, and a non-empty value in RWCONTROL overrides
        ' it; AndAlso keeps the string comparison from running on a DBNull value.
        If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos") <> "" Then
            rutaGestorFicheros = RWCONTROL("almacenamiento_archivos")
        End If
        Dim directorio As String = rutaGestorFicheros & "\archivo\emp_" & IDEMPRESAACTIVA
        ' Only the year of fechaDesde is used, so "15/03/2024" gives 2024 however the day and
        ' month are ordered.
        Dim ejercicio As Integer = CDate(fechaDesde).Year
        Dim sufijo As String = Date.Now.ToString("yyyyMMddHHmmss")
        ' For example: root\archivo\emp_5\2024\contaplus\20240315093000_emitidas. Because the
        ' suffix has one-second resolution, two runs within the same second share a folder.
        directorio &= "\" & ejercicio & "\contaplus\" & sufijo & "_emitidas"
        ' CreateDirectory builds every missing level of the path and does nothing if the folder
        ' already exists.
        IO.Directory.CreateDirectory(directorio)

        Dim applicationexcel As Microsoft.Office.Interop.Excel.Application = CrearExcel()
        applicationexcel.Visible = False

        Dim libro As Microsoft.Office.Interop.Excel.Workbook = applicationexcel.Workbooks.Add
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet = libro.Worksheets(1)

        ' The bar moves up one step per row from its current value, so the caller sets its
        ' starting value and maximum.
        For i As Integer = 0 To tabla.Rows.Count - 1
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)
        Next
        libro.SaveAs(directorio & "\dir")
        libro.Close(False)
        applicationexcel.Quit()

        ' Releasing the sheet, then the book, then the application drops the references that would
        ' otherwise keep the Excel process running after Quit.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(hoja)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(libro)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(applicationexcel)

        hoja = Nothing
        libro = Nothing
        applicationexcel = Nothing

        ' The collection and the wait for finalizers clear any remaining runtime wrappers so the
        ' Excel process can end.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Process.Start("explorer.exe", directorio)
    End Sub

    ''' <summary>
    ''' Writes one row per distinct client to a workbook named CLI in directorio, which must already
    ''' exist.
    ''' </summary>
    Private Sub lineasClientesExcelGestorsol(directorio As String, tabla As DataTable)
        Dim excel As Microsoft.Office.Interop.Excel.Application = CrearExcel()
        excel.Visible = False

        Dim libro As Microsoft.Office.Interop.Excel.Workbook = excel.Workbooks.Add
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet = libro.Worksheets(1)

        ' Excel and the workbook are acquired before Try, so the Finally block always closes and
        ' releases them, even when grouping or a conversion throws.
        Try
        ' Crear un DataTable agrupado
        Dim tablaAgrupada As DataTable = New DataTable("RegistrosAgrupados")

        ' Definir las columnas del DataTable agrupado
        tablaAgrupada.Columns.Add("idcliente", GetType(Integer))
        ' The grouped table has the same column names as the input rows that the query reads.
        tablaAgrupada.Columns.Add("cif", GetType(String))
        tablaAgrupada.Columns.Add("cliente", GetType(String))
        tablaAgrupada.Columns.Add("domicilio", GetType(String))
        tablaAgrupada.Columns.Add("poblacion", GetType(String))
        tablaAgrupada.Columns.Add("cp", GetType(String))
        tablaAgrupada.Columns.Add("provincia", GetType(String))
        tablaAgrupada.Columns.Add("telefono", GetType(String))
        tablaAgrupada.Columns.Add("sucentaCliente", GetType(String))

        ' Crear consulta LINQ para agrupar por idcliente
        Dim consultaAgrupada = From linea In tabla.AsEnumerable()
                               Group By idcliente = linea.Field(Of Integer)("idcliente") Into Grupo = Group
                               Select New With {
                               .Idcliente = idcliente,
                               .Cif = Grupo.First().Field(Of String)("cif"),
                               .Cliente = Grupo.First().Field(Of String)("cliente"),
                               .Domicilio = Grupo.First().Field(Of String)("domicilio"),
                               .Poblacion = Grupo.First().Field(Of String)("poblacion"),
                               .Cp = Grupo.First().Field(Of String)("cp"),
                               .Provincia = Grupo.First().Field(Of String)("provincia"),
                               .Telefono = Grupo.First().Field(Of String)("telefono"),
                               .sucentaCliente = Grupo.First().Field(Of String)("sucentaCliente")
                           }

        ' Insertar los datos agrupados en el DataTable
        For Each item In consultaAgrupada
            ' The LINQ query runs only when this loop enumerates it, producing one item per
            ' idcliente with the values from the first row of that group; later rows of the same
            ' client are ignored.
            Dim nuevoRegistro As DataRow = tablaAgrupada.NewRow()
            nuevoRegistro("idcliente") = item.Idcliente
            nuevoRegistro("cif") = item.Cif
            nuevoRegistro("cliente") = item.Cliente
            nuevoRegistro("domicilio") = item.Domicilio
            nuevoRegistro("poblacion") = item.Poblacion
            nuevoRegistro("cp") = item.Cp
            nuevoRegistro("provincia") = item.Provincia
            nuevoRegistro("telefono") = item.Telefono
            nuevoRegistro("sucentaCliente") = item.sucentaCliente
            tablaAgrupada.Rows.Add(nuevoRegistro)
        Next

        ' Recorrer el DataTable agrupado e insertar los datos en el archivo Excel
        Dim k As Integer = 1
        For i As Integer = 0 To tablaAgrupada.Rows.Count - 1
            ' The first three characters are dropped and the rest is read as an integer, e.g.
            ' "430000123" gives "000123" and then 123. A value shorter than three characters or a
            ' non-numeric remainder throws, and nothing is saved.
            Dim dato As Integer = Convert.ToInt32(CStr(tablaAgrupada.Rows(i)("sucentaCliente")).Substring(3))
            ' The same number fills both A and B.
            hoja.Range("A" & k).Value = dato
            hoja.Range("B" & k).Value = dato
            hoja.Range("C" & k).Value = tablaAgrupada.Rows(i)("cif")
            hoja.Range("D" & k).Value = tablaAgrupada.Rows(i)("cliente")
            ' The client name is written twice, to D and E.
            hoja.Range("E" & k).Value = tablaAgrupada.Rows(i)("cliente")
            hoja.Range("F" & k).Value = tablaAgrupada.Rows(i)("domicilio")
            hoja.Range("G" & k).Value = tablaAgrupada.Rows(i)("poblacion")
            hoja.Range("H" & k).Value = tablaAgrupada.Rows(i)("cp")
            hoja.Range("I" & k).Value = tablaAgrupada.Rows(i)("provincia")
            hoja.Range("J" & k).Value = "ESPAÑA"
            hoja.Range("K" & k).Value = tablaAgrupada.Rows(i)("telefono")
            hoja.Range("L" & k).Value = ""
            hoja.Range("M" & k).Value = ""
            hoja.Range("N" & k).Value = ""
            hoja.Range("O" & k).Value = 0
            hoja.Range("P" & k).Value = ""
            hoja.Range("Q" & k).Value = ""
            hoja.Range("R" & k).Value = ""
            hoja.Range("S" & k).Value = ""
            hoja.Range("T" & k).Value = ""
            hoja.Range("U" & k).Value = ""
            hoja.Range("V" & k).Value = ""
            hoja.Range("W" & k).Value = ""
            hoja.Range("X" & k).Value = ""
            hoja.Range("Y" & k).Value = 1
            hoja.Range("Z" & k).Value = 0
            hoja.Range("AA" & k).Value = 0
            hoja.Range("AB" & k).Value = "01/01/2000"
            hoja.Range("AC" & k).Value = "01/01/2000"
            hoja.Range("AD" & k).Value = ""
            hoja.Range("AE" & k).Value = ""
            hoja.Range("AF" & k).Value = ""
            hoja.Range("AG" & k).Value = ""
            hoja.Range("AH" & k).Value = ""
            hoja.Range("AI" & k).Value = ""
            hoja.Range("AJ" & k).Value = ""
            hoja.Range("AK" & k).Value = ""
            hoja.Range("AL" & k).Value = 0
            hoja.Range("AM" & k).Value = 0
            hoja.Range("AN" & k).Value = 0
            hoja.Range("AO" & k).Value = 0

            ' Rows start at 1 with no header row, so k always equals i + 1.
            k += 1
        Next

        libro.SaveAs(directorio & "\CLI")
        Finally
        ' Closing without saving means a failure before SaveAs leaves no CLI file behind.
        libro.Close(False)
        excel.Quit()

        ' The release order is the same as in the export routine: sheet, then book, then
        ' application.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(hoja)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(libro)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excel)

        hoja = Nothing
        libro = Nothing
        excel = Nothing

        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try

    End Sub


End Module
