' Builds a hidden Excel workbook of placeholder received-invoice lines, one per row, and saves it
' as LFR in the given directory. Cleanup in Finally closes the workbook, quits Excel and releases
' every COM object even when filling or saving fails.
Partial Module modLibros

    Private Sub lineasFacturasRecibidasExcelGestorsol(directorio As String, ByVal filas As Integer, ByVal ejercicio As Integer)
        Dim oApp As Microsoft.Office.Interop.Excel.Application
        Dim oBook As Microsoft.Office.Interop.Excel.Workbook
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet

        Dim f As Integer

        oApp = CrearExcel()
        oApp.Visible = False

        oBook = oApp.Workbooks.Add

        ' asigno la primera hoja a la variable
        oSheet = oBook.Worksheets(1)
        Try

        ' Row f is line number f. Example: filas = 3 fills rows 1 to 3 with B = 1, 2, 3, while
        ' filas of zero or less writes nothing but still saves.
        For f = 1 To filas Step 1
            With oSheet
                .Range("A" & CStr(f)).Value = 1
                .Range("B" & CStr(f)).Value = f
                .Range("C" & CStr(f)).Value = 1
                .Range("D" & CStr(f)).Value = "Producto1"
                .Range("E" & CStr(f)).Value = ""
                .Range("F" & CStr(f)).Value = "Descripcion primer product"
                ' The format "###0.00" shows these zero amounts as 0.00.
                .Range("G" & CStr(f)).Value = 0 : .Range("G" & CStr(f)).NumberFormat = "###0.00"
                .Range("H" & CStr(f)).Value = 0 : .Range("H" & CStr(f)).NumberFormat = "###0.00"
                .Range("I" & CStr(f)).Value = 0 : .Range("I" & CStr(f)).NumberFormat = "###0.00"
                .Range("J" & CStr(f)).Value = 0 : .Range("J" & CStr(f)).NumberFormat = "###0.00"
                .Range("K" & CStr(f)).Value = 0 : .Range("K" & CStr(f)).NumberFormat = "###0.00"
                .Range("L" & CStr(f)).Value = 0 : .Range("L" & CStr(f)).NumberFormat = "###0.00"
                .Range("M" & CStr(f)).Value = 3
            End With
        Next f

        oBook.SaveAs(directorio & "\" & "LFR")

        Finally
        ' Already saved, or the save failed, so False closes without a save prompt.
        oBook.Close(False)
        oApp.Quit()

        ' Released child first: sheet, then book, then application.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oSheet)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oBook)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(oApp)
        oSheet = Nothing
        oBook = Nothing
        oApp = Nothing

        ' Collecting and waiting for finalizers clears leftover COM wrappers so the Excel process
        ' can exit.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try

    End Sub

End Module
