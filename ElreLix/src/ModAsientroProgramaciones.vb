' Exports the rows of a journal-entry ListView into a new, hidden Excel workbook, then shows it to
' the user. A bold, bordered header row is written first, and each list item then fills one sheet
' row. The row counter fila links the two stages. The date column carries forward the last
' non-empty date. The account text is split into code and description with a regular expression.
' Empty debit or credit cells are written as zero so the numeric columns stay numeric.
Imports Microsoft.Office.Interop
Module modAsientroProgramaciones

    ''' <summary>
    ''' Reads sub-items by fixed position: 1 is the entry, 2 the date, 3 the account, 4 the concept,
    ''' 5 the debit and 6 the credit. The ListView must have at least seven columns.
    ''' </summary>
    Friend Sub importarExcelActiva(ByVal lvListado As ListView)
        Dim fila As Integer
        Dim oExcel As Excel.Application
        Dim oLibro As Excel.Workbook
        Dim oHoja As Excel.Worksheet

        oExcel = CrearExcel()

        ' The workbook is built off-screen and only made visible after every row has been written.
        oExcel.Visible = False

        oLibro = oExcel.Workbooks.Add
        oHoja = oLibro.Worksheets(1)

        ' Row 1 holds the eight column headers, A through H. Data starts at row 2.
        fila = 1
        With oHoja
            With .Range("A" & fila)
                .value = "Asiento"
                .ColumnWidth = 10
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
            with .Range("B" & fila)
                .value = "fecha"
                .ColumnWidth = 10
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End with
            With .Range("C" & fila)
                .value = "concepto"
                .ColumnWidth = 75
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
            with .Range("D" & fila)
                .value = "Documento"
                .ColumnWidth = 13
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End with
            With .Range("E" & fila)
                .value = "cuenta"
                .ColumnWidth = 10
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
            With .Range("F" & fila)
                .value = "Descripcion"
                .ColumnWidth = 75
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
            with .Range("G" & fila)
                .value = "Debe"
                .ColumnWidth = 13
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
            with .Range("H" & fila)
                .value = "Haber"
                .ColumnWidth = 13
                .Font.Bold = True
                .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            End With
        End With
        fila +=1

        ' Holds the most recent non-empty date. Rows with a blank date repeat the date of the row
        ' above them.
        dim vacum As String
        For i As Integer = 0 To lvListado.Items.Count - 1
            If Not lvListado.Items(i).SubItems(2).Text = "" Then
                vacum = lvListado.Items(i).SubItems(2).Text
            End If
            With oHoja
                .Range("A" & fila).value = lvListado.Items(i).SubItems(1).Text
                .Range("B" & fila).value = vacum
                .Range("C" & fila).value = lvListado.Items(i).SubItems(4).Text
                ' The document column is always left empty here.
                .Range("D" & fila).value = ""

                Dim cuenta As String = lvListado.Items(i).SubItems(3).Text
                ' Splits text such as "(5720) Bank" into group 1 = "5720" and group 2 = "Bank". If
                ' the text doesn't match, both groups are empty strings, so columns E and F stay
                ' blank.
                Dim patron As String = "\((\d+)\)\s*(.+)"
                Dim regex As New System.Text.RegularExpressions.Regex(patron)
                Dim match As System.Text.RegularExpressions.Match = regex.Match(cuenta)


                .Range("E" & fila).value = match.Groups(1).Value
                .Range("F" & fila).value = match.Groups(2).Value

                Dim debe As String = lvListado.Items(i).SubItems(5).Text
                ' A blank amount becomes 0 before CDbl, so CDbl never receives an empty string.
                ' The conversion follows the current culture's decimal separator.
                If debe = "" Then debe = 0
                .Range("G" & fila).value = CDbl(debe)
                .Range("G" & fila).NumberFormat = "###0.00"

                Dim haber As String = lvListado.Items(i).SubItems(6).Text
                If haber = "" Then haber = 0
                .Range("H" & fila).value = CDbl(haber)
                .Range("H" & fila).NumberFormat = "###0.00"
            End With
            fila +=1
        Next


        ' Making Excel visible hands the open workbook to the user. Nothing here saves or closes
        ' it.
        oExcel.Application.Visible = True

        ' Dropping the references and forcing a collection with pending finalizers lets the COM
        ' wrappers be released while the Excel instance stays open.
        oHoja = Nothing
        oExcel = Nothing

        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub



End Module
