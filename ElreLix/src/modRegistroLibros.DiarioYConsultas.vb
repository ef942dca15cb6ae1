' Builds a yearly journal workbook in Excel and runs three summary queries on the company
' database, all through the shared `consultar` helper and the `bdEmpresaServer` connection.
' `generarDiarioExcel` adds one sheet per month and fills each with that month's journal lines. It
' reports progress to the caller's BackgroundWorker after each month, then saves the workbook and
' quits Excel. `sqlSituacion`, `sqlPyg` and `sqlEcpn` turn a comma-separated list of account codes
' into a WHERE filter. They return the summed `importe` split into one column per year.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Spire.Pdf.Widget
Imports Microsoft.VisualBasic.ApplicationServices


Partial Module modRegistroLibros
    ''' <summary>
    ''' Writes `DIARIO_&lt;ejercicio&gt;` under `ruta` and reports progress values 1 to 12.
    ''' `rwEmpresa` must have the columns cif, nombre, apellido1 and apellido2. `bgwLegalizacion`
    ''' must allow progress reports, because BackgroundWorker.ReportProgress throws otherwise.
    ''' </summary>
    Private Sub generarDiarioExcel(rwEmpresa As DataRow, ejercicio As Integer, ruta As String, bgwLegalizacion As BackgroundWorker)
        '```````````````````````````````````
        '````` GENERAR LIBRO DIARIO ``````````
        '```````````````````````````````````
        'creamos libro Excel
        Dim excel As New Microsoft.Office.Interop.Excel.Application
        ' Stops Excel's confirmation dialogs, such as the one for deleting a sheet or for SaveAs
        ' over an existing file, which would otherwise block an unattended run.
        excel.DisplayAlerts = False

        ' The new workbook starts with a default sheet. The month sheets are appended after it,
        ' and it is deleted by name once the months are done.
        Dim libro As Microsoft.Office.Interop.Excel.Workbook = excel.Workbooks.Add()
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet
        Dim i, j, nFila As Integer

        Try

        For i = 1 To 12 Step 1
            'creamos hoja del mes
            hoja = libro.Worksheets.Add(After:=libro.Worksheets(libro.Worksheets.Count))
            hoja.Name = MonthName(i)

            'calculamos el primer y el último día del mes
            Dim desde As String = ejercicio & "-" & i & "-" & "1"
            ' Finds the last day by reading "01/i/ejercicio" as day/month/year, adding a month and
            ' going back one day. For example, i=2 and ejercicio=2024 give 01/02/2024, then
            ' 01/03/2024, then 29/02/2024, so hasta is "2024-2-29".
            Dim hasta As String = ejercicio & "-" & i & "-" & CDate("01/" & i & "/" & ejercicio).AddMonths(1).AddDays(-1).Day

            'consulta de asientos
            Dim tbl As DataTable = consultar("SELECT cont_asientos.fecha, cont_apuntes.*, cont_subcuentas.subcuenta, (cont_subcuentas.concepto) conceptoSubcuenta FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id WHERE cont_asientos.fecha Between '" & desde & "' And '" & hasta & "' ORDER BY cont_asientos.fecha, cont_asientos.orden, cont_apuntes.id", bdEmpresaServer)

            'establecemos cabecera
            nFila = 1
            ' Row 1 is the title, merged across columns A to G.
            With hoja.Range("A" & nFila & ":G" & nFila)
                .Merge(True)
                .Value = "Libro Diario"
                .Font.Bold = True
                .Font.Bold = True
                .Font.Size = 24
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With
            nFila += 1
            With hoja
                With .Range("A" & nFila)
                    .Value = "Empresa:"
                    .Font.Bold = True
                End With
                ' Row 2 holds the company identifier and name, with surrounding spaces trimmed
                ' from the joined text.
                With .Range("B" & nFila & ":G" & nFila)
                    .Merge(True)
                    .Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
                End With
            End With
            nFila += 1
            ' Row 3 holds the column headers and sets the column widths, so data starts at row 4.
            With hoja
                .Range("A" & nFila).Value = "Fecha"
                .Range("A" & nFila).ColumnWidth = 12

                .Range("B" & nFila).Value = "Asiento"
                .Range("B" & nFila).ColumnWidth = 9

                .Range("C" & nFila).Value = "Subcuenta"
                .Range("C" & nFila).ColumnWidth = 13

                .Range("D" & nFila).Value = "Descripcion"
                .Range("D" & nFila).ColumnWidth = 70

                .Range("E" & nFila).Value = "Concepto"
                .Range("E" & nFila).ColumnWidth = 70

                .Range("F" & nFila).Value = "Debe"
                .Range("F" & nFila).ColumnWidth = 13

                .Range("G" & nFila).Value = "Haber"
                .Range("G" & nFila).ColumnWidth = 13

                .Range("A" & nFila & ":G" & nFila & "").Font.Bold = True
                With .Range("A" & nFila & ":G" & nFila).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom)
                    .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                    .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium
                End With
            End With
            nFila += 1
            'variables para manejar los asientos
            j = 0
            ' A VB local declared without an initializer inside a loop keeps its value between
            ' passes. In later months it therefore still holds the last entry id of the previous
            ' month, while `j` restarts at zero so entry numbers begin again at 1 on each sheet.
            Dim idAsientoAnt As Integer

            'establecemos líneas
            For k As Integer = 0 To tbl.Rows.Count - 1
                'comprobamos que el asiento cambia para poner o no la fecha
                With hoja
                    ' Date and entry number are written only on the first line of each entry. For
                    ' example, lines with idasiento 57, 57 and 60 get the numbers 1, blank, 2.
                    If idAsientoAnt <> tbl.Rows(k).Item("idasiento") Then
                        j += 1
                        .Range("A" & nFila).Value = tbl.Rows(k).Item("fecha")
                        .Range("B" & nFila).Value = j
                    Else
                        .Range("A" & nFila).Value = ""
                        .Range("B" & nFila).Value = ""
                    End If
                    .Range("C" & nFila).Value = tbl.Rows(k).Item("subcuenta")
                    .Range("D" & nFila).Value = tbl.Rows(k).Item("conceptoSubcuenta")
                    .Range("E" & nFila).Value = tbl.Rows(k).Item("concepto")
                    ' Positive amounts go to Debe. Zero and negative amounts go to Haber as
                    ' absolute values, so -150.5 shows as 150.50 in column G.
                    If tbl.Rows(k).Item("importe") > 0 Then
                        .Range("F" & nFila).Value = Math.Abs(tbl.Rows(k).Item("importe"))
                        .Range("F" & nFila).NumberFormat = "###0.00"
                        .Range("G" & nFila).Value = ""
                    Else
                        .Range("F" & nFila).Value = ""
                        .Range("G" & nFila).Value = Math.Abs(tbl.Rows(k).Item("importe"))
                        .Range("G" & nFila).NumberFormat = "###0.00"
                    End If
                End With

                idAsientoAnt = tbl.Rows(k).Item("idasiento")
                nFila += 1
            Next

            'marcamos la barra de progreso
            bgwLegalizacion.ReportProgress(i)
        Next
        'borramos la hoja1
        libro.Sheets("Hoja1").Delete()

        'guardamos el libro
        libro.SaveAs(ruta & "/DIARIO_" & ejercicio)

        Finally
        'cerramos la aplicación
        excel.Quit()
        End Try

        'liberamos variables
        hoja = Nothing
        libro = Nothing
        excel = Nothing
    End Sub

    ''' <summary>
    ''' Only codes of length 2, 3 or 4 are used, each matched on that many leading characters of the
    ''' subaccount; other lengths are skipped. Codes are not trimmed, so "10, 430" yields " 430",
    ''' which is treated as a four-character code. For example, "10,430,5720" gives LEFT(...,2) IN
    ''' ('10') OR LEFT(...,3) IN ('430') OR LEFT(...,4) IN ('5720').
    ''' </summary>
    Private Function sqlSituacion(cuentas As String, ejercicio As Integer) As DataTable
        'función para sacar el balance de situación
        Dim aCuentas As String() = Cuentas.Split(",")
        Dim cadDosDigitos, cadTresDigitos, cadCuatroDigitos, cadCuentas As String
        For i As Integer = 0 To aCuentas.Length - 1
            Select Case aCuentas(i).Length
                Case 2
                    If cadDosDigitos Is Nothing Then
                        cadDosDigitos = "LEFT(cont_subcuentas.subcuenta,2) IN ("
                    Else
                        cadDosDigitos += ","
                    End If
                    ' Backslashes are doubled and single quotes doubled before each code is placed
                    ' inside a quoted SQL literal.
                    cadDosDigitos += "'" & aCuentas(i).Replace("\", "\\").Replace("'", "''") & "'"
                Case 3
                    If cadTresDigitos Is Nothing Then
                        cadTresDigitos = "LEFT(cont_subcuentas.subcuenta,3) IN ("
                    Else
                        cadTresDigitos += ","
                    End If
                    cadTresDigitos += "'" & aCuentas(i).Replace("\", "\\").Replace("'", "''") & "'"
                Case 4
                    If cadCuatroDigitos Is Nothing Then
                        ' VB concatenation treats Nothing as an empty string, so `+=` here gives
                        ' the same result as plain assignment.
                        cadCuatroDigitos += "LEFT(cont_subcuentas.subcuenta,4) IN ("
                    Else
                        cadCuatroDigitos += ","
                    End If
                    cadCuatroDigitos += "'" & aCuentas(i).Replace("\", "\\").Replace("'", "''") & "'"
            End Select
        Next
        'sumamos paréntesis a las cadenas
        If cadDosDigitos <> "" Then
            cadDosDigitos += ")"
            cadCuentas += cadDosDigitos
        End If
        If cadTresDigitos <> "" Then
            cadTresDigitos += ")"
            If cadCuentas <> "" Then
                cadCuentas += " OR "
            End If
            cadCuentas += cadTresDigitos
        End If
        If cadCuatroDigitos <> "" Then
            cadCuatroDigitos += ")"
            If cadCuentas <> "" Then
                cadCuentas += " OR "
            End If
            cadCuentas += cadCuatroDigitos
        End If
        ' The outer parentheses keep the ORs from binding with the other WHERE conditions.
        cadCuentas = " AND (" & cadCuentas & ")"

        'Consulta avanzada
        Dim sqlCuentas As String = "SELECT  cont_cuentas.cuenta, cont_cuentas.descripcion," &
        vbCrLf & "  SUM(CASE WHEN YEAR(cont_asientos.fecha)=" & ejercicio - 1 & " THEN cont_apuntes.importe ELSE 0 END) AS ejer_0," &
        vbCrLf & "  SUM(CASE WHEN YEAR(cont_asientos.fecha)=" & ejercicio & " THEN cont_apuntes.importe ELSE 0 END) AS ejer_1" &
        vbCrLf & "FROM cont_subcuentas" &
        vbCrLf & "JOIN cont_apuntes   ON cont_subcuentas.id = cont_apuntes.idsubcuenta" &
        vbCrLf & "JOIN cont_asientos  ON cont_apuntes.idasiento = cont_asientos.id" &
        vbCrLf & "JOIN cont_cuentas   ON SUBSTRING(cont_subcuentas.subcuenta,1,3) = cont_cuentas.cuenta" &
        vbCrLf & "WHERE cont_asientos.fecha BETWEEN '" & ejercicio - 1 & "-01-01' AND '" & ejercicio & "-12-31'" &
        vbCrLf & "  AND cont_asientos.origen <> 'Cierre'" &
        vbCrLf & "  " & cadCuentas & " " &
        vbCrLf & "GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion" &
        vbCrLf & "ORDER BY cont_cuentas.cuenta"

        Dim tbl As DataTable = consultar(sqlCuentas, bdEmpresaServer)
        Return tbl
    End Function

    ''' <summary>
    ''' Unlike the other two queries, each code becomes a LIKE prefix of any length, so "6,7" gives
    ''' subcuenta Like '6%' OR subcuenta Like '7%'. 'Regularizacion' entries are excluded as well as
    ''' 'Cierre'. It has the same two-year columns and per-account grouping as sqlSituacion.
    ''' </summary>
    Private Function sqlPyg(cuentas As String, ejercicio As Integer) As DataTable
        Dim aCuentas As String() = cuentas.Split(",")
        Dim cadCuentas As String
        For i As Integer = 0 To aCuentas.Length - 1
            'sumamos las cuentas en la cadena
            If i > 0 Then
                cadCuentas += " OR "
            End If
            cadCuentas += "cont_subcuentas.subcuenta Like '" & aCuentas(i).Replace("\", "\\").Replace("'", "''") & "%'"
        Next

        Dim sqlCuentas As String = "SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio - 1 & " Then cont_apuntes.importe Else 0 End) ejer_0, SUM(Case When YEAR(cont_asientos.fecha)=" & ejercicio & " Then cont_apuntes.importe Else 0 End) ejer_1 FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta WHERE cont_asientos.fecha Between '" & ejercicio - 1 & "-01-01' And '" & ejercicio & "-12-31' And cont_asientos.origen<>'Cierre' AND cont_asientos.origen<>'Regularizacion' And (" & cadCuentas & ") GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion ORDER BY cont_cuentas.cuenta"
        Dim tbl As DataTable = consultar(sqlCuentas, bdEmpresaServer)
        Return tbl
    End Function

    ''' <summary>
    ''' Uses the same code filter as sqlSituacion but spans three years and has no GROUP BY. The
    ''' result is one row of totals across all matching accounts, and COALESCE turns an empty match
    ''' into 0.
    ''' </summary>
    Private Function sqlEcpn(cuentas As String, ejercicio As Integer) As DataTable
        Dim aCuentas As String() = Cuentas.Split(",")
        Dim cadDosDigitos, cadTresDigitos, cadCuatroDigitos, cadCuentas As String
        Dim ejer1, ejer0 As Integer
        ' The variable ejer0 feeds column ejer_0 (two years back), ejer1 feeds ejer_1 (one year
        ' back), and ejercicio feeds ejer_2. For 2024 these are 2022, 2023 and 2024, so the range
        ' runs from 2022-01-01 to 2024-12-31.
        ejer1 = ejercicio - 1
        ejer0 = ejercicio - 2

        For i As Integer = 0 To aCuentas.Length - 1
            Select Case aCuentas(i).Length
                Case 2
                    If cadDosDigitos Is Nothing Then
                        cadDosDigitos = "LEFT(cont_subcuentas.subcuenta,2) IN ("
                    Else
                        cadDosDigitos += ","
                    End If
                    cadDosDigitos += "'" & aCuentas(i).Replace("\", "\\").Replace("'", "''") & "'"
                Case 3
                    If cadTresDigitos Is Nothing Then
                        cadTresDigitos = "LEFT(cont_subcuentas.subcuenta,3) IN ("
                    Else
                        cadTresDigitos += ","
                    End If
                    cadTresDigitos += "'" & aCuentas(i).Replace("\", "\\").Replace("'", "''") & "'"
                Case 4
                    If cadCuatroDigitos Is Nothing Then
                        cadCuatroDigitos += "LEFT(cont_subcuentas.subcuenta,4) IN ("
                    Else
                        cadCuatroDigitos += ","
                    End If
                    cadCuatroDigitos += "'" & aCuentas(i).Replace("\", "\\").Replace("'", "''") & "'"
            End Select
        Next
        'sumamos paréntesis a las cadenas
        If cadDosDigitos <> "" Then
            cadDosDigitos += ")"
            cadCuentas += cadDosDigitos
        End If
        If cadTresDigitos <> "" Then
            cadTresDigitos += ")"
            If cadCuentas <> "" Then
                cadCuentas += " OR "
            End If
            cadCuentas += cadTresDigitos
        End If
        If cadCuatroDigitos <> "" Then
            cadCuatroDigitos += ")"
            If cadCuentas <> "" Then
                cadCuentas += " OR "
            End If
            cadCuentas += cadCuatroDigitos
        End If
        cadCuentas = " AND (" & cadCuentas & ")"

        '''' Consulta avanzada
        Dim sqlCuentas As String = "SELECT " &
        vbCrLf & "  COALESCE(SUM(CASE WHEN YEAR(cont_asientos.fecha)=" & ejer0 & " THEN cont_apuntes.importe ELSE 0 END),0) AS ejer_0," &
        vbCrLf & "  COALESCE(SUM(CASE WHEN YEAR(cont_asientos.fecha)=" & ejer1 & " THEN cont_apuntes.importe ELSE 0 END),0) AS ejer_1," &
        vbCrLf & "  COALESCE(SUM(CASE WHEN YEAR(cont_asientos.fecha)=" & ejercicio & " THEN cont_apuntes.importe ELSE 0 END),0) AS ejer_2" &
        vbCrLf & "FROM cont_subcuentas" &
        vbCrLf & "JOIN cont_apuntes   ON cont_subcuentas.id = cont_apuntes.idsubcuenta" &
        vbCrLf & "JOIN cont_asientos  ON cont_apuntes.idasiento = cont_asientos.id" &
        vbCrLf & "JOIN cont_cuentas   ON SUBSTRING(cont_subcuentas.subcuenta,1,3) = cont_cuentas.cuenta" &
        vbCrLf & "WHERE cont_asientos.fecha BETWEEN '" & ejer0 & "-01-01' AND '" & ejercicio & "-12-31'" &
        vbCrLf & "  AND cont_asientos.origen <> 'Cierre'" &
        vbCrLf & "  " & cadCuentas & " " &
        vbCrLf & "ORDER BY cont_cuentas.cuenta"

        Dim tbl As DataTable = consultar(sqlCuentas, bdEmpresaServer)
        Return tbl
    End Function
End Module
