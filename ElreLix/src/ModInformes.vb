' Writes a trial balance of sums and balances from a DataTable into a new Excel workbook and then
' shows it. The first rows form a fixed layout: a merged title, the company line from the main
' form with the date range, a blank row, "Sumas"/"Saldos" group headers and the column headers.
' Table rows follow from row 6 on. Each row copies five named columns, and the four amount columns
' get a two-decimal number format.
Imports Microsoft.Office.Interop
Module modInformes

    ''' <summary>
    ''' The table must contain the columns cuenta, sumasdebe, sumashaber, saldosdebe and
    ''' saldoshaber. A missing one throws when the first row is read. The date strings are printed
    ''' as given.
    ''' </summary>
    Friend Sub exportarEccelSs(ByVal tabla As DataTable, ByVal actividad As String, byVal fechaDesde As String, byVal fechaHasta As String)
        Dim fila As Integer
        Dim oExcel As Excel.Application
        Dim oLibro As Excel.Workbook
        Dim oHoja As Excel.Worksheet

        oExcel = CrearExcel()


        oLibro = oExcel.Workbooks.Add
        oHoja = oLibro.Worksheets(1)



        ' Row 1: the title is merged across A:E and centred.
        fila = 1
        with oHoja
            with .Range("A" & fila & ":E" & fila)
                ' Merge(True) merges each row of the range separately. Since the range is one row,
                ' it yields a single merged A:E cell.
                .Merge(True)
                .value ="Balance de Sumas y Saldos"
                .Font.Bold = True
                .Font.Size = 18
                .HorizontalAlignment = Excel.Constants.xlCenter
            End with
        End With
        fila +=1
        with oHoja
            with .Range("A" & fila)
                ' Row 2: tax ID and name are read from labels on frmPrincipal, so that form must
                ' be loaded. The period text is merged across B:E.
                .value = frmPrincipal.lbCif.Text &"  "& frmPrincipal.lbNombre.Text
                .Font.Bold = True
            End with

            with .Range("B" & fila & ":E" & fila)
                .Merge(True)
                .value = "Entre " & fechaDesde & " y " & fechaHasta
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlRight
            End with
        End With
        ' Two increments leave row 3 blank, so the group headers land on row 4.
        fila +=1
        fila +=1



        with oHoja
            ' "Sumas" spans the debit/credit pair B:C and "Saldos" spans D:E. Each group sits
            ' above its two columns in the header row below.
            with .Range("B" & fila & ":C" & fila)
                .Merge(True)
                .value = "Sumas"
                .Font.Bold = True
                .Font.Size = 11
                .HorizontalAlignment = Excel.Constants.xlCenter
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End with
            with .Range("D" & fila & ":E" & fila)
                .Merge(True)
                .value = "Saldos"
                .Font.Bold = True
                .Font.Size = 11
                .HorizontalAlignment = Excel.Constants.xlCenter
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
        End With
        ' Row 5 holds the column headers, and the width set here governs the data rows too. Column
        ' A is made very wide for account text.
        fila +=1



        With oHoja
            with .Range("A" & fila)
                .value = "Cuenta"
                .ColumnWidth = 100
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End with
            with .Range("B" & fila)
                .value = "Debe"
                .ColumnWidth = 13
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End with
            with .Range("C" & fila)
                .value = "Haber"
                .ColumnWidth = 13
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End with
            with .Range("D" & fila)
                .value = "Debe"
                .ColumnWidth = 13
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
            with .Range("E" & fila)
                .value = "Haber"
                .ColumnWidth = 13
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
        End With
        fila +=1

        ' Data rows begin at row 6. An empty table leaves only the headers. Cell values are copied
        ' as they are and only formatted, not converted.
        For i As Integer = 0 To tabla.Rows.Count - 1
            with oHoja
                .Range("A" & fila).value = tabla.Rows(i)("cuenta")
                .Range("A" & fila).HorizontalAlignment = Excel.Constants.xlLeft
                .Range("B" & fila).value = tabla.Rows(i)("sumasdebe")
                .Range("B" & fila).NumberFormat = "###0.00"
                .Range("C" & fila).value = tabla.Rows(i)("sumashaber")
                .Range("C" & fila).NumberFormat = "###0.00"
                .Range("D" & fila).value = tabla.Rows(i)("saldosdebe")
                .Range("D" & fila).NumberFormat = "###0.00"
                .Range("E" & fila).value = tabla.Rows(i)("saldoshaber")
                .Range("E" & fila).NumberFormat = "###0.00"

            End With
            fila +=1
        Next

        ' The workbook is shown unsaved. Local references are cleared, but no forced collection
        ' follows, unlike the ListView export.
        oExcel.Application.Visible = True

        oHoja = Nothing
        oExcel = Nothing
    End Sub

End Module
