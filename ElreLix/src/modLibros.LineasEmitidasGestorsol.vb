Imports excel = Microsoft.Office.Interop.Excel  'LIBRERIA EXCEL
Imports OfficeOpenXml


Partial Module modLibros

    ''' <summary>
    ''' crea el archivo con las lineas de facturas emitidas en excel para gestorsol
    ''' </summary>
    ''' <param name="directorio">directorio donde se crea el archivo</param>
    ''' <param name="filas">filas que contiene el archivo</param>
    ''' <param name="ejercicio">ejercicio de las facturas</param>
    Private Sub lineasFacturasEmitidasExcelGestorsol(directorio As String, filas As Integer, ejercicio As Integer)
        Dim appExcel As excel.Application = crearExcel()
        appExcel.Visible = False

        Dim libro As excel.Workbook = appExcel.Workbooks.Add
        Dim hoja As excel.Worksheet = libro.Worksheets(1)
        Try


        ' No header row: row i is document i. With filas of zero or less the loop is skipped and
        ' an empty sheet is still saved.
        For i As Integer = 1 To filas Step 1
            With hoja
                .Range("A" & i & "").Value = 1 'estados contables
                .Range("B" & i & "").Value = i 'documento nº
                .Range("C" & i & "").Value = 1 'estados contables
                .Range("D" & i & "").Value = "Producto1" 'Concepto de la cuenta
                .Range("E" & i & "").Value = "" 'Concepto de la cuenta
                .Range("F" & i & "").Value = "Descripcion primer product" 'Concepto de la cuenta
                .Range("G" & i & "").Value = 0
                ' Two fixed decimals, so 0 shows as 0.00 and 1234.5 as 1234.50.
                .Range("G" & i & "").NumberFormat = "###0.00"
                .Range("H" & i & "").Value = 0
                .Range("H" & i & "").NumberFormat = "###0.00"
                .Range("I" & i & "").Value = 0
                .Range("I" & i & "").NumberFormat = "###0.00"
                .Range("J" & i & "").Value = 0
                .Range("J" & i & "").NumberFormat = "###0.00"
                .Range("K" & i & "").Value = 0
                .Range("K" & i & "").NumberFormat = "###0.00"
                .Range("L" & i & "").Value = 0
                .Range("L" & i & "").NumberFormat = "###0.00"
                .Range("M" & i & "").Value = 3

                .Range("N" & i & "").Value = ""


                .Range("O" & i & "").Value = 0
                .Range("P" & i & "").Value = 0

                .Range("Q" & i & "").Value = 0
                .Range("Q" & i & "").NumberFormat = "###0.00"

                .Range("R" & i & "").Value = 0
                .Range("R" & i & "").NumberFormat = "###0.00"

                ' Every row carries the same fiscal year.
                .Range("S" & i & "").Value = ejercicio
                'cif del empleado
                .Range("T" & i & "").Value = 0

                .Range("U" & i & "").Value = 0
                .Range("U" & i & "").NumberFormat = "###0.00"

                .Range("V" & i & "").Value = 0
                .Range("V" & i & "").NumberFormat = "###0.00"

                .Range("W" & i & "").Value = "" 'Control del proveedor


            End With

        Next


        libro.SaveAs(directorio & "\LFA")
        Finally
        ' The workbook was already saved or could not be saved, so it is closed without saving.
        libro.Close(SaveChanges:=False)
        appExcel.Quit()


        ' Release children before their parents; any COM reference still held keeps Excel running
        ' after Quit.
        Runtime.InteropServices.Marshal.ReleaseComObject(hoja)
        Runtime.InteropServices.Marshal.ReleaseComObject(libro)
        Runtime.InteropServices.Marshal.ReleaseComObject(appExcel)


        hoja = Nothing
        libro = Nothing
        appExcel = Nothing

        ' Frees the Range wrappers made in the loop, which are never released here, so the Excel
        ' process can end.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try
    End Sub

End Module
