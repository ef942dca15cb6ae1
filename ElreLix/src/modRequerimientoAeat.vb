''' <summary>
''' Builds a folder of Excel workbooks from up to three invoice tables (issued, received and
''' investment goods) and reports progress to a BackgroundWorker. generar creates a folder named
''' after today's date, then calls one generator per non-null table. Each generator starts its own
''' Excel instance through COM interop, passes the new workbook and its first sheet to a filler in
''' another module, saves the result as .xlsx and shuts Excel down. Every filler appends to the same
''' error list, which generar writes to a text file at the end before opening the folder in
''' Explorer. periodo maps a date to its quarter label.
''' </summary>
Module modRequerimientoAeat

    Friend Sub generar(bgwRequerimiento As System.ComponentModel.BackgroundWorker, tbEmitidas As DataTable, soporteEmitidas As Boolean,
                      tbRecibidas As DataTable, soporteRecibidas As Boolean, tbBienesInversion As DataTable, soporteBienes As Boolean,
                      rwEmpresa As DataRow, ejercicio As Integer, ruta As String, erroresRequerimiento As List(Of String))

        ' Only the day is part of the folder name, so several runs on one day share a folder.
        ' CreateDirectory does nothing if the folder already exists, and the workbooks and error
        ' file inside it are overwritten.
        Dim carpeta As String = Date.Now.ToString("yyyy.MM.dd")
        '----------------  Carpeta contenedora
        ruta = ruta & "\" & carpeta & " - Requerimiento AEAT"

        System.IO.Directory.CreateDirectory(ruta)


        ' A Nothing table skips its workbook entirely, but the progress report below still fires,
        ' so the reported step sequence is the same on every run.
        If Not IsNothing(tbEmitidas) Then
            generarFacturasEmitidas(tbEmitidas, soporteEmitidas, ejercicio, ruta, erroresRequerimiento)
        End If

        ' Progress values are fixed step numbers from 2 to 5, not percentages, and the
        ' ProgressChanged handler has to interpret them that way.
        bgwRequerimiento.ReportProgress(2)

        If Not IsNothing(tbRecibidas) Then
            generarFacturasRecibidas(tbRecibidas, soporteRecibidas, ejercicio, ruta, erroresRequerimiento)
        End If

        bgwRequerimiento.ReportProgress(3)

        If Not IsNothing(tbBienesInversion) Then
            generarFacturasBienes(tbBienesInversion, soporteBienes, ejercicio, ruta, erroresRequerimiento)
        End If

        bgwRequerimiento.ReportProgress(4)

        'Crear fichero con los errores 
        Dim nombre As String = ruta & "\erroresRequerimiento.txt"

        ' The file is written even when the list is empty. It also keeps any entries that were
        ' already in the list when it was passed in.
        Using outputFile As New System.IO.StreamWriter(nombre)
            For Each line As String In erroresRequerimiento
                outputFile.WriteLine(line)
            Next
        End Using

        bgwRequerimiento.ReportProgress(5)

        Process.Start("explorer.exe", ruta)

    End Sub

    Private Sub generarFacturasBienes(tbBienesInversion As DataTable, soporte As Boolean, ejercicio As Integer,
                                         ruta As String, erroresRequerimiento As List(Of String))


        ' Each generator starts a separate Excel process, so the three workbooks never share an
        ' application instance.
        Dim xlApp = New Microsoft.Office.Interop.Excel.Application()

        ' With alerts off, SaveAs replaces an existing file of the same name without prompting.
        xlApp.DisplayAlerts = False

        Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet

        xlWorkBook = xlApp.Workbooks.Add
        xlWorkSheet = xlWorkBook.Sheets(1)
        If Not IsNothing(tbBienesInversion) Then
            modRequerimientoAeatBienes.bienes(xlWorkBook, xlWorkSheet, ejercicio, tbBienesInversion, ruta, erroresRequerimiento, soporte)
        End If

        ' Format 51 is the Open XML workbook format, so Excel adds the .xlsx extension to
        ' "bienes".
        xlWorkBook.SaveAs(ruta & "\bienes", FileFormat:=51, Password:=Type.Missing, WriteResPassword:=Type.Missing,
                          ReadOnlyRecommended:=Type.Missing, CreateBackup:=Type.Missing, AccessMode:=Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange, ConflictResolution:=Type.Missing,
                          AddToMru:=Type.Missing, TextCodepage:=Type.Missing, TextVisualLayout:=Type.Missing, Local:=Type.Missing)

        ' The workbook has just been saved, so closing it without saving discards nothing.
        xlWorkBook.Close(SaveChanges:=False)
        xlApp.Quit()

        ' COM references are released from the innermost outward: sheet, then workbook, then
        ' application. The forced collection and finalizer wait clear any remaining
        ' runtime-callable wrappers so the Excel process can exit.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWorkSheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWorkBook)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)

        xlWorkSheet = Nothing
        xlWorkBook = Nothing

        GC.Collect()
        GC.WaitForPendingFinalizers()

    End Sub


    Private Sub generarFacturasRecibidas(tbRecibidas As DataTable, soporte As Boolean, ejercicio As Integer,
                                         ruta As String, erroresRequerimiento As List(Of String))


        ' Same lifecycle as generarFacturasBienes, except that it delegates to the
        ' received-invoices filler and saves the workbook as "recibidas".
        Dim xlApp = New Microsoft.Office.Interop.Excel.Application()

        xlApp.DisplayAlerts = False

        Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet

        xlWorkBook = xlApp.Workbooks.Add
        xlWorkSheet = xlWorkBook.Sheets(1)
        If Not IsNothing(tbRecibidas) Then
            modRequerimientoAeatRecibidas.recibidasGastos(xlWorkBook, xlWorkSheet, ejercicio, tbRecibidas, ruta, erroresRequerimiento, soporte)
        End If

        xlWorkBook.SaveAs(ruta & "\recibidas", FileFormat:=51, Password:=Type.Missing, WriteResPassword:=Type.Missing,
                                          ReadOnlyRecommended:=Type.Missing, CreateBackup:=Type.Missing, AccessMode:=Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange, ConflictResolution:=Type.Missing,
                                          AddToMru:=Type.Missing, TextCodepage:=Type.Missing, TextVisualLayout:=Type.Missing, Local:=Type.Missing)

        xlWorkBook.Close(SaveChanges:=False)
        xlApp.Quit()

        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWorkSheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWorkBook)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)

        xlWorkSheet = Nothing
        xlWorkBook = Nothing

        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Private Sub generarFacturasEmitidas(tbEmitidas As DataTable, soporte As Boolean, ejercicio As Integer,
                                        ruta As String, erroresRequerimiento As List(Of String))


        ' Same lifecycle as generarFacturasBienes, except that it delegates to the issued-invoices
        ' filler and saves the workbook as "emitidas".
        Dim xlApp = New Microsoft.Office.Interop.Excel.Application()

        xlApp.DisplayAlerts = False

        Dim xlWorkBook As Microsoft.Office.Interop.Excel.Workbook
        Dim xlWorkSheet As Microsoft.Office.Interop.Excel.Worksheet

        xlWorkBook = xlApp.Workbooks.Add
        xlWorkSheet = xlWorkBook.Sheets(1)
        If Not IsNothing(tbEmitidas) Then
            modRequerimientoAeatEmitidas.expedidasImgresos(xlWorkBook, xlWorkSheet, ejercicio, tbEmitidas, ruta, erroresRequerimiento, soporte)
        End If

        xlWorkBook.SaveAs(ruta & "\emitidas", FileFormat:=51, Password:=Type.Missing, WriteResPassword:=Type.Missing,
                                          ReadOnlyRecommended:=Type.Missing, CreateBackup:=Type.Missing, AccessMode:=Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange, ConflictResolution:=Type.Missing,
                                          AddToMru:=Type.Missing, TextCodepage:=Type.Missing, TextVisualLayout:=Type.Missing, Local:=Type.Missing)

        xlWorkBook.Close(SaveChanges:=False)
        xlApp.Quit()

        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWorkSheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlWorkBook)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)

        xlWorkSheet = Nothing
        xlWorkBook = Nothing

        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
    ''' <summary>
    ''' obj is passed ByVal, so setting it to Nothing only clears the local copy, and the caller's
    ''' variable still holds the reference. Errors from the release are swallowed, and a collection
    ''' runs in every case.
    ''' </summary>
    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Case ranges split the month into quarters. For example, month 8 falls in 7 To 9 and returns
    ''' "3T". Because Date.Month is always from 1 to 12, one branch always assigns the result.
    ''' </summary>
    Friend Function periodo(fecha As Date) As String
        Select Case fecha.Month
            Case 1 To 3
                periodo = "1T"
            Case 4 To 6
                periodo = "2T"
            Case 7 To 9
                periodo = "3T"
            Case 10 To 12
                periodo = "4T"
        End Select
    End Function


End Module
