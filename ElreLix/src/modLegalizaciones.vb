' Builds a year's journal as an Excel workbook with one sheet per month, in calendar order. Each
' sheet gets a title row, a company row and a header row, followed by that month's journal lines.
' The lines are read from the company database by joining entries, postings and subaccounts. After
' each sheet is filled, the month number is passed to the background worker. The workbook is then
' saved under the given folder, and the Finally block shuts Excel down and releases its COM
' objects, whether or not the export succeeded.
#Region "Imports"

Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel

#End Region

Partial Module modLegalizaciones

#Region "Generar"

    ''' <summary>
    ''' The active company id must match a row in empresas, because Rows(0) throws when the query
    ''' returns nothing. The worker's ReportProgress throws unless the worker is set to report
    ''' progress.
    ''' </summary>
    Friend Sub generarDiarioExcel1(ejercicio As Integer, ruta As String, bgwLegalizacion As System.ComponentModel.BackgroundWorker)

        'Creamos el libro
        Dim app = New Excel.Application With {
                .DisplayAlerts = False
            }
        ' These are declared outside the Try so that the Finally block can release whatever was
        ' created before a failure.
        Dim wb As Excel.Workbook = Nothing
        Dim ws As Excel.Worksheet = Nothing
        Try
        wb = app.Workbooks.Add

        ' The company row is read once and reused for the company line of all twelve sheets.
        Dim dr As DataRow = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA, bdComunServer).Rows(0)

        '-----------------------------------------
        ' Creamos una hoja por mes
        ' Nombre hoja -> Mes
        '-----------------------------------------
        For m = 1 To 12

            ' Adding after the current last sheet keeps the months in calendar order. The
            ' workbook's default sheet stays first until it is deleted after the loop.
            ws = wb.Worksheets.Add(After:=wb.Worksheets(wb.Worksheets.Count))

            ' MonthName returns the month name in the current culture, so the sheet names follow
            ' the machine's language.
            ws.Name = MonthName(m)

            '-----------------------------
            ' Cargamos los datos sobre asientos y apuntes
            '-----------------------------
            Dim fecha1 As String = ejercicio & "-" & m & "-1"
            ' The last day is found by taking the first of the month, adding one month and going
            ' back one day. For example, with m = 4 this gives the 1st of May, then the 30th of
            ' April, so the day is 30.
            Dim fecha2 As String = ejercicio & "-" & m & "-" & CDate("01/" & m & "/" & ejercicio).AddMonths(1).AddDays(-1).Day
            ' The ordering keeps each entry's postings next to each other. The write loop relies
            ' on this to give each entry a single number and date.
            Dim sql As String = "SELECT cont_asientos.fecha, cont_apuntes.*, cont_subcuentas.subcuenta, (cont_subcuentas.concepto) conceptoSubcuenta " &
        "FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
        "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
        "WHERE cont_asientos.fecha Between '" & fecha1 & "' And '" & fecha2 & "' ORDER BY cont_asientos.fecha, cont_asientos.orden, cont_apuntes.id"
            Dim dtLineas As DataTable = consultar(sql, bdEmpresaServer)
            '-----------------------------
            ' Cargamos los datos sobre asientos y apuntes
            '-----------------------------

            Dim fila As Integer = 1

            '*************************************************************************************************
            'Linea titulo
            '*************************************************************************************************
            With ws _
                .Range("A" & fila.ToString & ":" & "G" & fila.ToString)
                ' Merge(True) merges the cells across each row of the range, so the title spans
                ' columns A to G.
                .Merge(True)

                .Value = "Libro Diario"
                .Font.Bold = True
                .Font.Bold = True
                .Font.Size = 24
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With
            'Fila 1 completada
            '*************************************************************************************************

            fila += 1

            '*************************************************************************************************
            'Linea datos empresa
            '*************************************************************************************************
            With ws.Range("A" & fila.ToString)
                .Value = "Empresa:"
                .Font.Bold = True
            End With

            With ws.Range("B" & fila.ToString & ":" & "G" & fila.ToString)
                .Merge(True)
                ' Trim removes the trailing spaces left when the surname fields are empty.
                .Value = (dr("cif") & " - " & dr("nombre") & " " & dr("apellido1") & " " & dr("apellido2")).ToString.Trim
            End With
            'Fila 2 completada
            '*************************************************************************************************

            fila += 1

            '*************************************************************************************************
            'Linea columnas
            '*************************************************************************************************
            With ws
                ' A width set through a header cell applies to the whole column.
                .Range("A" & fila.ToString).Value = "Fecha"
                .Range("A" & fila.ToString).ColumnWidth = 12

                .Range("B" & fila.ToString).Value = "Asiento"
                .Range("B" & fila.ToString).ColumnWidth = 9

                .Range("C" & fila.ToString).Value = "Subcuenta"
                .Range("C" & fila.ToString).ColumnWidth = 13

                .Range("D" & fila.ToString).Value = "Descripcion"
                .Range("D" & fila.ToString).ColumnWidth = 70

                .Range("E" & fila.ToString).Value = "Concepto"
                .Range("E" & fila.ToString).ColumnWidth = 70

                .Range("F" & fila.ToString).Value = "Debe"
                .Range("F" & fila.ToString).ColumnWidth = 13

                .Range("G" & fila.ToString).Value = "Haber"
                .Range("G" & fila.ToString).ColumnWidth = 13

                .Range("A" & fila.ToString & ":" & "G" & fila.ToString).Font.Bold = True

                With .Range("A" & fila.ToString & ":" & "G" & fila.ToString).Borders(Excel.XlBordersIndex.xlEdgeBottom)
                    .LineStyle = Excel.XlLineStyle.xlContinuous
                    .Weight = Excel.XlBorderWeight.xlMedium
                End With

            End With
            'Fila 3 completada
            '*************************************************************************************************

            fila += 1
            'Empezamos a escribir asientos
            '=================================================================================================================
            Dim num As Integer
            ' Because these are declared without initialisers inside the month loop, they keep
            ' their values from one month to the next. As a result, entry numbering carries on
            ' across the sheets instead of restarting at 1.
            Dim idasientopasado As Integer
            For f As Integer = 0 To dtLineas.Rows.Count - 1

                ' The date and number are written only when the entry id changes. Later postings
                ' of the same entry leave columns A and B blank. Because idasientopasado starts at
                ' 0, the first line gets a number, as long as no entry id is 0.
                With ws
                    'datos fijos
                    If idasientopasado <> dtLineas.Rows(f).Item("idasiento") Then
                        num += 1
                        .Range("A" & fila.ToString).Value = dtLineas.Rows(f).Item("fecha")
                        .Range("B" & fila.ToString).Value = num
                    Else
                        .Range("A" & fila.ToString).Value = ""
                        .Range("B" & fila.ToString).Value = ""
                    End If

                    .Range("C" & fila.ToString).Value = dtLineas.Rows(f).Item("subcuenta")
                    .Range("D" & fila.ToString).Value = dtLineas.Rows(f).Item("conceptoSubcuenta")
                    .Range("E" & fila.ToString).Value = dtLineas.Rows(f).Item("concepto")

                    ' Positive amounts go to Debe. Zero and negative amounts go to Haber as
                    ' absolute values, so -150.5 shows as 150.50 under Haber and 0 shows as 0.00
                    ' under Haber.
                    If dtLineas.Rows(f).Item("importe") > 0 Then
                        .Range("F" & fila.ToString).Value = Math.Abs(dtLineas.Rows(f).Item("importe"))
                        .Range("F" & fila.ToString).NumberFormat = "###0.00"
                        .Range("G" & fila.ToString).Value = ""
                    Else
                        .Range("F" & fila.ToString).Value = ""
                        .Range("G" & fila.ToString).Value = Math.Abs(dtLineas.Rows(f).Item("importe"))
                        .Range("G" & fila.ToString).NumberFormat = "###0.00"
                    End If

                End With

                ' The entry id is stored after the row is written, so the next row is compared
                ' with this one.
                idasientopasado = dtLineas.Rows(f).Item("idasiento")
                fila += 1

            Next

            ' The value reported is the month number from 1 to 12, not a percentage.
            bgwLegalizacion.ReportProgress(m)

        Next

        'eliminamos la primera hoja
        CType(wb.Sheets("Hoja1"), Excel.Worksheet).Delete()

        ' The file name is DIARIO_ followed by the year, joined to the folder with a forward
        ' slash.
        wb.SaveAs(ruta & "/" & "DIARIO_" & ejercicio)

        Finally
        ' Quitting Excel in Finally stops a failed export from leaving an Excel process running in
        ' the background.
        app.Quit()
        If ws IsNot Nothing Then Marshal.ReleaseComObject(ws)
        If wb IsNot Nothing Then Marshal.ReleaseComObject(wb)
        Marshal.ReleaseComObject(app)
        ws = Nothing
        wb = Nothing
        app = Nothing
        End Try
    End Sub

#End Region

End Module
