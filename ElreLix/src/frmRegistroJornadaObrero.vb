' Builds an Excel worksheet that records one worker's daily working hours for a chosen month and
' year, then leaves Excel open showing it. The accept button runs generarRegistro and then
' disposes the form. generarRegistro reads the worker whose id is in lbIdObrero and writes company
' and worker headers from RWEMPRESA and that row. It then lays out a fixed grid of 31 day rows and
' fills morning and afternoon entry and exit times from work-part records grouped by date.
' frmProgreso is shown first, advanced with the current sheet row number as rows are written, and
' closed before Excel is shown or when any step inside the Try fails.
Imports Excel = Microsoft.Office.Interop.Excel
Public Class frmRegistroJornadaObrero

    ''' <summary>
    ''' Dispose runs only after generarRegistro returns normally; an exception rethrown from its
    ''' Catch leaves this handler before Dispose, so the form stays open.
    ''' </summary>
    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        generarRegistro()

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Does nothing when lbIdObrero is empty. The sheet layout is fixed: title in row 1, company
    ''' rows 2-3, worker block rows 5-7, month row 9, column headers rows 10-11, days 1 to 31 in
    ''' rows 12-42, then legend, receipt date and signatures. The time queries depend on this layout
    ''' and write day d into row d + 11.
    ''' </summary>
    Private Sub generarRegistro()
        If lbIdObrero.Text <> "" Then
            frmProgreso.Show()
            ' Progress is reported as the sheet row index, and the last value reported is 49, so a
            ' maximum of 50 covers the whole run.
            frmProgreso.pbProceso.Maximum = 50

            ' Runs before Excel is started and outside the Try. CLng needs the label to hold a
            ' number, and Rows(0) needs the id to match an existing worker.
            Dim RWOBRERO As DataRow = consultar("SELECT * FROM rrhh_obreros WHERE id =" & CLng(lbIdObrero.Text) & " ", bdEmpresaServer).Rows(0)

            ' This method owns the Excel instance. On failure the Catch quits and releases it; on
            ' success it is left running and visible for the user.
            Dim aplicacion As New Excel.Application
            Try
            aplicacion.DisplayAlerts = False
            Dim libro As Excel.Worksheet
            ' Everything is written to the first sheet of a new workbook.
            libro = aplicacion.Workbooks.Add.Sheets(1)

            libro.Cells.Font.Name = "Calibri"
            libro.Cells.Font.Size = 9

            ' Default width for every column; the Dia column is later narrowed to 5 and the
            ' signature column widened to 18.
            libro.Cells.ColumnWidth = 10

            With libro.PageSetup
                .LeftMargin = aplicacion.InchesToPoints(0.25)
                .RightMargin = aplicacion.InchesToPoints(0.25)
                .TopMargin = aplicacion.InchesToPoints(0.25)
                .BottomMargin = aplicacion.InchesToPoints(0.25)
                .HeaderMargin = aplicacion.InchesToPoints(0.3)
                .FooterMargin = aplicacion.InchesToPoints(0.3)
            End With

            Dim indiceExcel As Integer
            Dim rango As Excel.Range

            indiceExcel = 1
            With libro.Range("A" & indiceExcel & ":" & "I" & indiceExcel)
                .Merge(True)
                .Value = "REGISTRO DE LA JORNADA DE LOS TRABAJADORES"
                .Font.Bold = True
                .Font.Size = 12
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With

            indiceExcel = indiceExcel + 1
            frmProgreso.progreso(indiceExcel)
            With libro.Range("A" & indiceExcel & ":" & "B" & indiceExcel)
                .Value = "EMPRESA:"
                .Merge(True)
                .Font.Bold = True
            End With
            With libro.Range("C" & indiceExcel & ":" & "I" & indiceExcel)
                ' Company name parts are joined with spaces and trimmed, so an empty second
                ' surname leaves no trailing blank.
                .Value = (RWEMPRESA("nombre") & " " & RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2")).ToString.Trim
                .Merge(True)
            End With

            indiceExcel = indiceExcel + 1
            frmProgreso.progreso(indiceExcel)
            With libro.Range("A" & indiceExcel)
                .Value = "CIF:"
                .Merge(True)
                .Font.Bold = True
            End With
            libro.Range("B" & indiceExcel).Value = RWEMPRESA("cif")

            With libro.Range("F" & indiceExcel)
                .Value = "CCC:"
                .Merge(True)
                .Font.Bold = True
            End With
            With libro.Range("G" & indiceExcel)
                .Value = RWEMPRESA("NSS")
                .Merge(True)
                .Font.Bold = True
            End With

            indiceExcel = indiceExcel + 1
            frmProgreso.progreso(indiceExcel)

            ' Six-point spacer row between the company block and the worker block.
            libro.Range("A" & indiceExcel).RowHeight = 6

            'DATOS DEL TRABAJADOR
            indiceExcel = indiceExcel + 1
            frmProgreso.progreso(indiceExcel)
            With libro.Range("A" & indiceExcel & ":" & "I" & indiceExcel)
                .Value = "DATOS DEL TRABAJADOR"
                .Font.Bold = True
                .Merge(True)
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With
            With libro.Range("A" & indiceExcel & ":" & "I" & indiceExcel).Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = Excel.XlLineStyle.xlContinuous
                .Weight = Excel.XlBorderWeight.xlThick
            End With

            indiceExcel = indiceExcel + 1
            frmProgreso.progreso(indiceExcel)
            With libro.Range("A" & indiceExcel & ":" & "B" & indiceExcel)
                .Value = "Nombre y apellidos:"
                .Font.Bold = True
                .Merge(True)

            End With
            With libro.Range("C" & indiceExcel & ":" & "I" & indiceExcel)
                .Value = (RWOBRERO("nombre") & " " & RWOBRERO("apellido1") & " " & RWOBRERO("apellido2")).ToString.Trim
                .Merge(True)
            End With

            indiceExcel = indiceExcel + 1
            frmProgreso.progreso(indiceExcel)
            With libro.Range("A" & indiceExcel)
                .Value = "NIF"
                .Font.Bold = True
            End With
            With libro.Range("B" & indiceExcel)
                .Value = RWOBRERO("cif")
                .Merge(True)
            End With

            With libro.Range("F" & indiceExcel)
                .Value = "NAF"
                .Font.Bold = True
            End With
            With libro.Range("G" & indiceExcel)
                .Value = RWOBRERO("nss")

            End With

            indiceExcel = indiceExcel + 1
            frmProgreso.progreso(indiceExcel)

            libro.Range("A" & indiceExcel).RowHeight = 6

            'MES Y EJERCICIO

            indiceExcel = indiceExcel + 1
            frmProgreso.progreso(indiceExcel)
            With libro.Range("A" & indiceExcel)
                .Value = "Mes:"
                .Font.Bold = True
                .Merge(True)

            End With
            ' The month is written as the text typed in txtMes; it is converted to a number only
            ' later, for the date range.
            libro.Range("B" & indiceExcel).Value = txtMes.Text
            With libro.Range("C" & indiceExcel)
                .Value = "Ejercicio:"
                .Font.Bold = True
            End With
            libro.Range("D" & indiceExcel).Value = udEjercicio.Value

            indiceExcel = indiceExcel + 1
            frmProgreso.progreso(indiceExcel)

            ' Keeps the first header row (10) so the grid border can later span from the headers
            ' down to the last day row.
            Dim indiceMaestra As Integer = indiceExcel

            ' Merge without Across joins both header rows into one cell. Dia, the three hour
            ' columns and the signature column each span rows 10 and 11, while Mañana and Tarde
            ' sit above their Entrada and Salida sub-columns.
            With libro.Range("A" & indiceExcel & ":" & "A" & indiceExcel + 1)
                .Value = "Dia"
                .Font.Bold = True
                .Merge()
                .HorizontalAlignment = Excel.Constants.xlCenter
                .VerticalAlignment = Excel.Constants.xlCenter
                .WrapText = True
                .ColumnWidth = 5
            End With

            With libro.Range("B" & indiceExcel & ":" & "C" & indiceExcel)
                .Value = "Mañana"
                .Font.Bold = True
                .Merge(True)
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With
            With libro.Range("B" & indiceExcel + 1)
                .Value = "Entrada"
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With
            With libro.Range("C" & indiceExcel + 1)
                .Value = "Salida"
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With

            With libro.Range("D" & indiceExcel & ":" & "E" & indiceExcel)
                .Value = "Tarde"
                .Font.Bold = True
                .Merge(True)
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With
            With libro.Range("D" & indiceExcel + 1)
                .Value = "Entrada"
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With
            With libro.Range("E" & indiceExcel + 1)
                .Value = "Salida"
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With

            With libro.Range("F" & indiceExcel & ":" & "F" & indiceExcel + 1)
                .Value = "Horas ordinarias"
                .Font.Bold = True
                .Merge()
                .HorizontalAlignment = Excel.Constants.xlCenter
                .VerticalAlignment = Excel.Constants.xlCenter
                .WrapText = True
            End With
            With libro.Range("G" & indiceExcel & ":" & "G" & indiceExcel + 1)
                .Value = "Horas extras"
                .Font.Bold = True
                .Merge()
                .HorizontalAlignment = Excel.Constants.xlCenter
                .VerticalAlignment = Excel.Constants.xlCenter
                .WrapText = True
            End With
            With libro.Range("H" & indiceExcel & ":" & "H" & indiceExcel + 1)
                .Value = "Horas jornada"
                .Font.Bold = True
                .Merge()
                .HorizontalAlignment = Excel.Constants.xlCenter
                .VerticalAlignment = Excel.Constants.xlCenter
                .WrapText = True
            End With
            With libro.Range("I" & indiceExcel & ":" & "I" & indiceExcel + 1)
                .Value = "Firma trabajador/a"
                .Font.Bold = True
                .Merge()
                .ColumnWidth = 18
            End With

            ' The grey fill covers both header rows from A to I.
            libro.Range("A" & indiceExcel & ":" & "I" & indiceExcel + 1).Interior.Color = ColorTranslator.ToOle(Color.LightGray)
            ' Skips both header rows, so day 1 lands in row 12.
            indiceExcel = indiceExcel + 2
            frmProgreso.progreso(indiceExcel)

            ' Always writes 31 rows, whatever the month. In shorter months the extra rows get no
            ' times, because both queries stop at the month's last day.
            For d As Integer = 1 To 31
                With libro.Range("A" & indiceExcel)
                    .Value = d
                    .Font.Bold = True
                    .HorizontalAlignment = Excel.Constants.xlCenter
                    .VerticalAlignment = Excel.Constants.xlCenter
                    .RowHeight = 20
                End With
                indiceExcel = indiceExcel + 1
                frmProgreso.progreso(indiceExcel)
            Next

            ' indiceExcel is one past the last day row here (43), so the range is A10:I42.
            ' Outlining every cell separately draws the full grid, headers included.
            rango = libro.Range("A" & indiceMaestra & ":" & "I" & indiceExcel - 1)
            For Each c As Excel.Range In rango
                c.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
            Next

            'LEYENDARIO

            With libro.Range("A" & indiceExcel & ":" & "I" & indiceExcel)
                .Merge(True)
                .Value = "En Cumplimiento De La Obligación Establecida En El Art. 12.5 h) Del Estatuto De Los Trabajadores"
                .Font.Size = 8
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With

            indiceExcel = indiceExcel + 1
            frmProgreso.progreso(indiceExcel)

            ' ReemplazarMesesPorNumeros must yield 1 to 12. Any other value makes DaysInMonth
            ' throw, and the Catch then quits Excel and rethrows.
            Dim mes As Integer = ReemplazarMesesPorNumeros(txtMes.Text)
            Dim dias As Integer = Date.DaysInMonth(Convert.ToInt32(udEjercicio.Value), mes)

            ' The first and last day of the month bound the BETWEEN filter of both queries. For
            ' example, month 2 of 2024 gives 2024-02-01 to 2024-02-29, and that last day is also
            ' printed as the receipt date.
            Dim fechaBaseHasta As Date = New DateTime(Convert.ToInt32(udEjercicio.Value), mes, dias)
            Dim fechaBaseDes As Date = New DateTime(Convert.ToInt32(udEjercicio.Value), mes, 1)

            With libro.Range("A" & indiceExcel & ":" & "I" & indiceExcel)
                .Merge(True)
                ' ToLongDateString uses the current culture, so the wording of the date follows
                ' the machine's regional settings.
                .Value = "Recibi el, " & fechaBaseHasta.ToLongDateString
                .Font.Bold = True
            End With

            indiceExcel = indiceExcel + 1
            frmProgreso.progreso(indiceExcel)
            With libro.Range("A" & indiceExcel & ":" & "E" & indiceExcel)
                .Merge(True)
                .Value = "EL TRABAJADOR/A"
                .Font.Bold = True
            End With
            With libro.Range("G" & indiceExcel & ":" & "I" & indiceExcel)
                .Merge(True)
                .Value = "LA EMPRESA"
                .Font.Bold = True
            End With

            ' Leaves three empty rows for signing between the labels in row 45 and the names in
            ' row 49.
            indiceExcel = indiceExcel + 4

            frmProgreso.progreso(indiceExcel)
            With libro.Range("A" & indiceExcel & ":" & "E" & indiceExcel)
                .Merge(True)
                .Value = "Don/Doña.-" & (RWOBRERO("nombre") & " " & RWOBRERO("apellido1") & " " & RWOBRERO("apellido2")).ToString.Trim
                .Font.Bold = True
            End With
            With libro.Range("G" & indiceExcel & ":" & "I" & indiceExcel)
                .Merge(True)
                .Value = "Don/Doña.-"
                .Font.Bold = True
            End With

            ' Morning columns are filled only for workers with a morning start. A piece counts as
            ' morning when it ends before the worker's afternoon start, or before 23:00 when the
            ' worker has no afternoon start.
            If RWOBRERO("entradaManana") <> "" Then
                Dim hastaHora As String = "23:00"
                If RWOBRERO("entradaTarde") <> "" Then
                    hastaHora = RWOBRERO("entradaTarde")
                End If

                ' For each date, the earliest start and latest end among qualifying pieces become
                ' the entry and exit, so breaks between pieces inside the morning do not appear.
                ' The hour text has its quotes doubled before it is placed in the SQL string.
                Dim dt As DataTable = consultar("SELECT ing_partestrabajo.fecha, MIN(ing_partestrabajopiezas.horaInicio) AS entrada, MAX(ing_partestrabajopiezas.horaFin) AS salida FROM ing_partestrabajopiezas JOIN ing_partestrabajo ON ing_partestrabajopiezas.idParte = ing_partestrabajo.id WHERE ing_partestrabajo.idobrero = " & CLng(RWOBRERO("id")) & " AND ing_partestrabajo.fecha BETWEEN '" & formatoFechaDb(fechaBaseDes) & "' AND '" & formatoFechaDb(fechaBaseHasta) & "' AND ing_partestrabajopiezas.horaFin < '" & hastaHora.Replace("'", "''") & "' GROUP BY ing_partestrabajo.fecha", bdEmpresaServer)
                If dt.Rows.Count > 0 Then
                    For i As Integer = 0 To dt.Rows.Count - 1
                        ' Row dia + 11 puts day 1 in row 12 and day 31 in row 42, matching the
                        ' grid written above.
                        Dim dia As Integer = CDate(dt.Rows(i).Item("fecha")).Day
                        ' Entry and exit are copied as strings exactly as the query returns them,
                        ' so their format in the sheet follows the database value.
                        Dim entrada As String = dt.Rows(i).Item("entrada")
                        Dim salida As String = dt.Rows(i).Item("salida")

                        ' Morning entry goes in column B and exit in column C; dates with no
                        ' qualifying pieces keep their cells empty.
                        With libro.Range("B" & dia + 11)
                            .Value = entrada
                            .HorizontalAlignment = Excel.Constants.xlCenter
                            .VerticalAlignment = Excel.Constants.xlCenter
                        End With
                        With libro.Range("C" & dia + 11)
                            .Value = salida
                            .HorizontalAlignment = Excel.Constants.xlCenter
                            .VerticalAlignment = Excel.Constants.xlCenter
                        End With
                    Next
                End If
            End If

            ' Afternoon columns are filled only when the worker has an afternoon start, and that
            ' start becomes the lower bound on piece start times.
            If RWOBRERO("entradaTarde") <> "" Then
                Dim desdeHora As String = "15:00"
                If RWOBRERO("entradaTarde") <> "" Then
                    desdeHora = RWOBRERO("entradaTarde")
                End If

                ' Uses the same per-date aggregation as the morning query, but filters on piece
                ' start instead of end and uses a strict comparison. A piece starting exactly at
                ' the afternoon start is therefore not counted here.
                Dim dt As DataTable = consultar("SELECT ing_partestrabajo.fecha, MIN(ing_partestrabajopiezas.horaInicio) AS entrada, MAX(ing_partestrabajopiezas.horaFin) AS salida FROM ing_partestrabajopiezas JOIN ing_partestrabajo ON ing_partestrabajopiezas.idParte = ing_partestrabajo.id WHERE ing_partestrabajo.idobrero = " & CLng(RWOBRERO("id")) & " AND ing_partestrabajo.fecha BETWEEN '" & formatoFechaDb(fechaBaseDes) & "' AND '" & formatoFechaDb(fechaBaseHasta) & "' AND ing_partestrabajopiezas.horaInicio > '" & desdeHora.Replace("'", "''") & "' GROUP BY ing_partestrabajo.fecha", bdEmpresaServer)
                If dt.Rows.Count > 0 Then
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim dia As Integer = CDate(dt.Rows(i).Item("fecha")).Day
                        Dim entrada As String = dt.Rows(i).Item("entrada")
                        Dim salida As String = dt.Rows(i).Item("salida")

                        ' Afternoon entry goes in column D and exit in column E, on the same day
                        ' row as the morning times.
                        With libro.Range("D" & dia + 11)
                            .Value = entrada
                            .HorizontalAlignment = Excel.Constants.xlCenter
                            .VerticalAlignment = Excel.Constants.xlCenter
                        End With
                        With libro.Range("E" & dia + 11)
                            .Value = salida
                            .HorizontalAlignment = Excel.Constants.xlCenter
                            .VerticalAlignment = Excel.Constants.xlCenter
                        End With
                    Next
                End If
            End If

            ' Closed before Excel is shown. From here the Excel instance is not quit by this
            ' method and stays open for the user.
            frmProgreso.Close()

            aplicacion.Visible = True

            ' Only the worksheet reference is released explicitly. GC.Collect followed by
            ' WaitForPendingFinalizers lets the runtime finalize wrappers no longer referenced,
            ' such as the many intermediate Range objects created above.
            Runtime.InteropServices.Marshal.ReleaseComObject(libro)
            libro = Nothing
            GC.Collect()
            GC.WaitForPendingFinalizers()
            Catch
                ' Any failure after Excel starts closes the progress form, quits the still-hidden
                ' Excel instance and releases it before rethrowing to the caller.
                frmProgreso.Close()
                aplicacion.Quit()
                Runtime.InteropServices.Marshal.ReleaseComObject(aplicacion)
                Throw
            End Try
        End If
    End Sub

End Class
