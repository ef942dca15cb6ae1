' Exports the journal entries of one activity and date range through Excel COM automation. There
' are two outputs: a set of CSV files laid out column by column for Contaplus, or a formatted
' Diario sheet built from a ListView. ExportarExcelContaplus queries the apuntes and writes
' dir.csv, then calls ExportarExcelContaplusSubcuentas for sub.csv and ExportarExcelContaplusAsi
' for asi.csv in the same timestamped folder, and finally opens that folder in Explorer. Each CSV
' method gets its own hidden Excel instance from CrearExcel, fills the first sheet and saves it
' with Local:=True, so separators follow the machine's regional settings. ExportarExcel instead
' leaves its workbook open and visible for the user.
Imports System.ComponentModel
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Module modAsientos
    '****************************************************
    'EXPORTAR DIARIO A FORMATO CONTAPLUSS **************
    '**************************************************
    Friend Sub ExportarExcelContaplus(bgwExportarContaplus As BackgroundWorker, fechaDesde As String, fechaHasta As String, idActividad As Integer, actividad As String)
        ' The storage root defaults to the application folder and is replaced by the
        ' almacenamiento_archivos setting only when that value is neither DBNull nor an empty
        ' string.
        Dim servidor1 As String = My.Application.Info.DirectoryPath
        If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) Then
            If RWCONTROL("almacenamiento_archivos") <> "" Then
                servidor1 = RWCONTROL("almacenamiento_archivos")
            End If
        End If
        ' The target folder is
        ' root\archivo\emp_<IDEMPRESAACTIVA>\<year>\contaplus\<yyyyMMddHHmmss>. The year comes
        ' from fechaDesde alone, so a range crossing a year boundary is filed under its starting
        ' year. The timestamp gives each run its own folder, distinct to the second.
        Dim directorio As String = servidor1 & "\archivo\emp_" & IDEMPRESAACTIVA
        Dim ejercicio As Integer = CDate(fechaDesde).Year
        Dim fArchivo As String = Date.Now.ToString("yyyyMMddHHmmss")
        'Crear directorio
        directorio = directorio & "\" & ejercicio & "\contaplus\" & fArchivo
        ' CreateDirectory builds every missing level of the path and does nothing if the folder
        ' already exists.
        IO.Directory.CreateDirectory(directorio)
        ' Returns one row per apunte, with its asiento's date and documento and its subaccount.
        ' The LEFT JOIN adds the client or supplier whose origen and id match the subaccount's
        ' origen and idorigen; subaccounts without such a party get NULL cif and nombre. The ORDER
        ' BY keeps each asiento's lines together in apunte id order, and the loop relies on this
        ' when a tax line reads the row written before it.
        Dim tablaconta As DataTable = consultar("SELECT
  cont_asientos.fecha,
  cont_apuntes.*,
  cont_subcuentas.subcuenta,
  cont_subcuentas.concepto AS conceptoSubcuenta,
  cont_asientos.documento,
  COALESCE(cp.id) AS idsujeto,
  COALESCE(cp.cif) AS cif,
  COALESCE(cp.nombre) AS nombre,
  COALESCE(cp.apellido1) AS apellido1,
  COALESCE(cp.apellido2) AS apellido2
FROM cont_subcuentas
JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta
JOIN cont_asientos ON cont_apuntes.idasiento = cont_asientos.id
LEFT JOIN (
  SELECT
    CAST('cliente' AS CHAR CHARACTER SET latin1) AS origen,
    id, cif, nombre, apellido1, apellido2
  FROM ing_clientes
  UNION ALL
  SELECT
    CAST('proveedor' AS CHAR CHARACTER SET latin1) AS origen,
    id, cif, nombre, apellido1, apellido2
  FROM gast_proveedores
) AS cp ON cont_subcuentas.origen = cp.origen
       AND cont_subcuentas.idorigen = cp.id
WHERE cont_asientos.fecha BETWEEN '" & formatoFechaDb(fechaDesde) & "' And '" & formatoFechaDb(fechaHasta) & "'
  AND cont_asientos.idactividad = " & idActividad & "
ORDER BY cont_asientos.fecha, cont_asientos.orden, cont_asientos.id, cont_apuntes.id", bdEmpresaServer)
        Dim x_Aplicacion As Excel.Application
        Dim x_Libro As Excel.Workbook
        Dim x_Hoja As Excel.Worksheet
        ' The Excel instance is created before the Try so that the Finally can always call Quit on
        ' it.
        x_Aplicacion = CrearExcel()
        Try
        x_Aplicacion.Visible = False
        x_Libro = x_Aplicacion.Workbooks.Add
        x_Hoja = x_Libro.Worksheets(1)
        With x_Hoja
            ' Text format on these columns (the TRUE/FALSE flag columns, L for documento and BJ
            ' for the CIF) makes Excel keep the strings written into them as entered instead of
            ' converting them.
            .Columns("L").NumberFormat = "@"
            .Columns("AE").NumberFormat = "@"
            .Columns("AK").NumberFormat = "@"
            .Columns("AN").NumberFormat = "@"
            .Columns("AP").NumberFormat = "@"
            .Columns("AS").NumberFormat = "@"
            .Columns("BJ").NumberFormat = "@"
            .Columns("BM").NumberFormat = "@"
            .Columns("BO").NumberFormat = "@"
            .Columns("BP").NumberFormat = "@"
            .Columns("BX").NumberFormat = "@"
            .Columns("CP").NumberFormat = "@"
            .Columns("CW").NumberFormat = "@"
            .Columns("CZ").NumberFormat = "@"
            .Columns("DH").NumberFormat = "@"
            .Columns("DI").NumberFormat = "@"
            .Columns("DU").NumberFormat = "@"
            .Columns("EA").NumberFormat = "@"
            .Columns("EB").NumberFormat = "@"
            .Columns("EF").NumberFormat = "@"
            .Columns("EH").NumberFormat = "@"
            .Columns("EK").NumberFormat = "@"
            .Columns("EL").NumberFormat = "@"
        End With
        Dim subcuenta As String
        ' numerosubcuenta lives across loop iterations: it holds the last 40/41/43/44 subaccount
        ' seen, and later 47 lines copy it into column D.
        Dim numerosubcuenta As String = ""
        Dim fila As Integer = 1
        Dim i As Integer = 0
        Dim importe As String
        Dim numero As Double
        Dim comatotal As String
        Dim letra As String = ""
        ' cif and nombre also carry across iterations, because they are only overwritten when the
        ' current row has a value.
        Dim cif As String = ""
        Dim nombre As String = ""
        ' i advances alongside the For Each, so tablaconta.Rows(i) is always the current row. fila
        ' is the sheet row; it starts at 1 because there is no header row.
        For Each fila3 As DataRow In tablaconta.Rows
            subcuenta = tablaconta.Rows(i).Item("subcuenta")
            ' The stored subaccount is cut to seven characters before any prefix test, so all the
            ' Substring checks below work on the shortened form.
            subcuenta = formatosubcuentaContaplus(subcuenta)
            ' A row without a linked client or supplier keeps the cif and nombre of the last row
            ' that had them.
            If Not IsDBNull(tablaconta.Rows(i).Item("cif")) Then
                cif = tablaconta.Rows(i).Item("cif")
            End If

            If Not IsDBNull(tablaconta.Rows(i).Item("nombre")) Then
                nombre = (tablaconta.Rows(i).Item("nombre") & " " & tablaconta.Rows(i).Item("apellido1") & " " & tablaconta.Rows(i).Item("apellido2")).ToString.Trim
            End If
            With x_Hoja
                .Range("A" & fila).Value = tablaconta.Rows(i).Item("idasiento")
                .Range("B" & fila).Value = Format(tablaconta.Rows(i).Item("fecha"), "yyyyMMdd")
                ' Party accounts (prefixes 40, 41, 43, 44) are written as they are and remembered.
                ' Tax accounts (prefix 47) get their last four digits rebuilt from the line's
                ' rates.
                If subcuenta.Substring(0, 2) = "40" Or subcuenta.Substring(0, 2) = "41" Or subcuenta.Substring(0, 2) = "43" Or subcuenta.Substring(0, 2) = "44" Then
                    numerosubcuenta = subcuenta
                ElseIf subcuenta.Substring(0, 2) = "47" Then
                    ' The re rate is turned into digits by removing the comma, so 5,2 under a
                    ' comma-decimal culture gives 52. Only when that yields "0" is the iva rate
                    ' appended. With re 0 and iva 21: comatotal is "0", letra is "21", importe is
                    ' "021", padded to "0021", so 4721005 becomes 4720021.
                    numero = CDbl(tablaconta.Rows(i).Item("re"))
                    comatotal = numero.ToString.Replace(",", "")
                    letra = ""
                    If comatotal = "0" Then
                        numero = CDbl(tablaconta.Rows(i).Item("iva"))
                        letra = numero.ToString
                    End If
                    importe = comatotal & letra
                    ' Pads on the left to at least four characters; a longer string is left as it
                    ' is.
                    While importe.Length < 4
                        importe = "0" & importe
                    End While
                    subcuenta = subcuenta.Substring(0, 3) & importe

                End If
                .Range("C" & fila).Value = subcuenta

                ' Tax lines reference the remembered party account. This is an empty string if no
                ' 40/41/43/44 line has appeared yet in the export.
                If subcuenta.Substring(0, 2) = "47" Then
                    .Range("D" & fila).Value = numerosubcuenta
                Else
                    .Range("D" & fila).Value = ""
                End If

                ' The leading apostrophe makes Excel store the formatoDecimalDb string as text, so
                ' it reaches the CSV without being re-parsed as a number.
                .Range("E" & fila).Value = "'" & formatoDecimalDb(CStr(0))
                .Range("F" & fila).Value = tablaconta.Rows(i).Item("concepto")
                .Range("G" & fila).Value = "'" & formatoDecimalDb(CStr(0))
                ' H repeats the asiento id on tax lines only; every other line gets 0.
                If subcuenta.Substring(0, 2) = "47" Then
                    .Range("H" & fila).Value = tablaconta.Rows(i).Item("idasiento")
                Else
                    .Range("H" & fila).Value = 0
                End If
                .Range("I" & fila).Value = 0
                If subcuenta.Substring(0, 2) = "47" Then
                    ' J carries the iva rate on tax lines and 0 elsewhere, shown with two
                    ' decimals.
                    .Range("J" & fila).Value = tablaconta.Rows(i).Item("iva")
                Else
                    .Range("J" & fila).Value = 0
                End If
                .Range("J" & fila).NumberFormat = "###0.00"
                .Range("K" & fila).Value = "'" & formatoDecimalDb(CStr(0))
                .Range("L" & fila).Value = tablaconta.Rows(i).Item("documento")

                .Range("P" & fila).Value = 0
                .Range("Q" & fila).Value = 0
                .Range("R" & fila).Value = 0
                .Range("S" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("T" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("U" & fila).Value = "'" & formatoDecimalDb("0.00")
                If subcuenta.Substring(0, 2) = "47" Then
                    .Range("W" & fila).Value = 1
                End If
                .Range("Z" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("AA" & fila).Value = 2
                ' Positive amounts go to AB; everything else goes to AC as an absolute value, so
                ' each line fills only one of the two. For example, importe -150 gives AB "0.00"
                ' and AC formatoDecimalDb(150), while an importe of 0 lands in AC.
                If tablaconta.Rows(i).Item("importe") > 0 Then
                    .Range("AB" & fila).Value = "'" & formatoDecimalDb(tablaconta.Rows(i).Item("importe"))
                    .Range("AC" & fila).Value = "'" & formatoDecimalDb("0.00")
                Else
                    .Range("AB" & fila).Value = "'" & formatoDecimalDb("0.00")
                    .Range("AC" & fila).Value = "'" & formatoDecimalDb(Math.Abs(tablaconta.Rows(i).Item("importe")))
                End If
                Dim coma As String = ""
                ' A tax line takes AD from the row written just before it: AB, or AC when Val of
                ' AB is 0. That row is the apunte that precedes it in the query order, so the
                ' result depends on how the asiento's lines are sorted.
                If subcuenta.Substring(0, 2) = "47" Then
                    coma = .Range("AB" & fila - 1).Value
                    If Val(coma) = 0 Then
                        coma = .Range("AC" & fila - 1).Value
                    End If
                    .Range("AD" & fila).Value = "'" & coma
                Else
                    .Range("AD" & fila).Value = "'" & formatoDecimalDb("0.00")
                End If
                .Range("AE" & fila).Value = "FALSE"

                .Range("AH" & fila).Value = 0
                .Range("AI" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("AJ" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("AK" & fila).Value = "FALSE"
                .Range("AM" & fila).Value = "E"
                .Range("AN" & fila).Value = "FALSE"
                .Range("AO" & fila).Value = 0
                .Range("AP" & fila).Value = "FALSE"
                .Range("AS" & fila).Value = "FALSE"
                If subcuenta.Substring(0, 2) = "47" Then
                    ' The date in AU is filled only on tax lines, in the same yyyyMMdd form as
                    ' column B.
                    .Range("AU" & fila).Value = Format(tablaconta.Rows(i).Item("fecha"), "yyyyMMdd")
                End If
                .Range("AX" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("AY" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("AZ" & fila).Value = 0
                .Range("BA" & fila).Value = "'" & formatoDecimalDb("0.00")
                If subcuenta.Substring(0, 2) = "47" Then
                    .Range("BF" & fila).Value = 1
                Else
                    .Range("BF" & fila).Value = 0
                End If
                ' Selecting on a Boolean works like an If/Else. Tax lines get the flag 1 plus the
                ' party's CIF and name; other lines get 0 and blanks.
                Select Case subcuenta.Substring(0, 2) = "47"
                    Case True
                        .Range("BI" & fila).Value = 1
                        .Range("BJ" & fila).Value = cif
                        .Range("BK" & fila).Value = nombre
                    Case False
                        .Range("BI" & fila).Value = 0
                        .Range("BJ" & fila).Value = ""
                        .Range("BK" & fila).Value = ""
                End Select

                .Range("BM" & fila).Value = "FALSE"
                .Range("BO" & fila).Value = "FALSE"
                .Range("BP" & fila).Value = "FALSE"
                .Range("BQ" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("BS" & fila).Value = 0
                ' Only the 472 and 477 prefixes set BU and BV. Any other 47 account leaves both
                ' cells empty.
                Select Case subcuenta.Substring(0, 3)
                    Case "472"
                        .Range("BU" & fila).Value = "R"
                        .Range("BV" & fila).Value = "O"
                    Case "477"
                        .Range("BU" & fila).Value = "E"
                        .Range("BV" & fila).Value = "G"
                End Select

                ' BX is TRUE exactly when the line is a 47 tax line.
                If subcuenta.Substring(0, 2) = "47" Then
                    .Range("BX" & fila).Value = "TRUE"
                Else
                    .Range("BX" & fila).Value = "FALSE"
                End If
                .Range("BY" & fila).Value = 0
                .Range("CC" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("CG" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("CI" & fila).Value = 0
                .Range("CK" & fila).Value = 0
                .Range("CM" & fila).Value = 0
                .Range("CN" & fila).Value = 0
                .Range("CO" & fila).Value = 0
                .Range("CP" & fila).Value = "FALSE"
                .Range("CR" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("CT" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("CU" & fila).Value = 0
                .Range("CW" & fila).Value = "FALSE"
                .Range("CZ" & fila).Value = "FALSE"
                ' DB is the fixed value 21 on every line, whatever the line's own iva rate.
                .Range("DB" & fila).Value = 21
                .Range("DC" & fila).Value = 0
                .Range("DE" & fila).Value = 0
                .Range("DG" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("DH" & fila).Value = "FALSE"
                .Range("DI" & fila).Value = "FALSE"
                .Range("DJ" & fila).Value = 0
                .Range("DL" & fila).Value = 0
                .Range("DM" & fila).Value = 0
                .Range("DN" & fila).Value = 0
                .Range("DO" & fila).Value = 0
                .Range("DP" & fila).Value = 0
                .Range("DS" & fila).Value = 0
                .Range("DT" & fila).Value = "'" & formatoDecimalDb("0.00")
                .Range("DU" & fila).Value = "FALSE"
                .Range("DV" & fila).Value = 0
                .Range("DY" & fila).Value = 0
                .Range("DZ" & fila).Value = 0
                .Range("EA" & fila).Value = "FALSE"
                .Range("EB" & fila).Value = "FALSE"
                ' EC repeats the apunte concepto already written to column F.
                .Range("EC" & fila).Value = tablaconta.Rows(i).Item("concepto")
                ' ED and EE repeat the CIF and name from BJ and BK, again only on tax lines.
                If subcuenta.Substring(0, 2) = "47" Then
                    .Range("ED" & fila).Value = cif
                    .Range("EE" & fila).Value = nombre
                Else
                    .Range("ED" & fila).Value = ""
                    .Range("EE" & fila).Value = ""
                End If
                .Range("EF" & fila).Value = "FALSE"
                .Range("EH" & fila).Value = "FALSE"
                .Range("EK" & fila).Value = "FALSE"
                .Range("EL" & fila).Value = "FALSE"
            End With

            fila = fila + 1
            ' The ProgressChanged handler receives the zero-based row index as its
            ' ProgressPercentage, not a percentage.
            bgwExportarContaplus.ReportProgress(i)
            i = i + 1
        Next
        Dim direccion As String = directorio & "\" & "dir.csv"
        ' xlCSV writes only the active sheet. Local:=True makes Excel use the system's list
        ' separator and number formats.
        x_Libro.SaveAs(direccion, Excel.XlFileFormat.xlCSV, Local:=True)
        Finally
        ' The Finally runs on success and on error. Close(False) discards the workbook without
        ' prompting, since the CSV has already been saved.
        If x_Libro IsNot Nothing Then x_Libro.Close(False)
        x_Aplicacion.Quit()

        ' ReleaseComObject drops the runtime callable wrappers. The forced collection and the wait
        ' for finalizers then clear any wrappers left over, so the hidden Excel process can exit.
        If x_Hoja IsNot Nothing Then Marshal.ReleaseComObject(x_Hoja)
        If x_Libro IsNot Nothing Then Marshal.ReleaseComObject(x_Libro)
        Marshal.ReleaseComObject(x_Aplicacion)

        x_Hoja = Nothing
        x_Libro = Nothing
        x_Aplicacion = Nothing

        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try
        ' These calls run only if the Try finished without an exception, because an exception
        ' leaves the method once the Finally is done. Both write into the same timestamped folder.
        ExportarExcelContaplusSubcuentas(bgwExportarContaplus, fechaDesde, fechaHasta, idActividad, directorio)
        ExportarExcelContaplusAsi(directorio)
        ' Opens the export folder in Windows Explorer once all three CSV files exist.
        Process.Start("explorer.exe", directorio)

    End Sub
    ''' <summary>
    ''' Shortens a stored subaccount to seven characters by dropping one filler digit. If the fourth
    ''' character is 0, that character is removed: 43000012 gives 430 + 0012 = 4300012. Otherwise
    ''' the fifth is removed: 47210005 gives 4721 + 005 = 4721005. Anything past the eighth
    ''' character is ignored. Fewer than eight characters makes Substring throw, and a non-numeric
    ''' fourth character makes CDbl throw.
    ''' </summary>
    Private Function formatosubcuentaContaplus(subcuenta As String) As String
        Dim subcuenta2 As String = ""
        If CDbl(subcuenta.Substring(3, 1)) = 0 Then
            subcuenta2 = subcuenta.Substring(0, 3) & subcuenta.Substring(4, 4)
        Else
            subcuenta2 = subcuenta.Substring(0, 4) & subcuenta.Substring(5, 3)
        End If
        Return subcuenta2
    End Function
    ''' <summary>
    ''' Writes asi.csv from a new, untouched workbook, so the file is saved with no data rows next
    ''' to dir.csv and sub.csv.
    ''' </summary>
    Private Sub ExportarExcelContaplusAsi(directorio As String)
        Dim x_Aplicacion As Excel.Application
        Dim x_Libro As Excel.Workbook
        Dim x_Hoja As Excel.Worksheet
        x_Aplicacion = CrearExcel()
        x_Aplicacion.Visible = False
        x_Libro = x_Aplicacion.Workbooks.Add
        x_Hoja = x_Libro.Worksheets(1)
        Dim direccion As String = directorio & "\" & "asi.csv"
        x_Libro.SaveAs(direccion, Excel.XlFileFormat.xlCSV, Local:=True)
        x_Libro.Close(False)
        x_Aplicacion.Quit()
        Marshal.ReleaseComObject(x_Hoja)
        Marshal.ReleaseComObject(x_Libro)
        Marshal.ReleaseComObject(x_Aplicacion)

        x_Hoja = Nothing
        x_Aplicacion = Nothing


        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
    ''' <summary>
    ''' Writes sub.csv with one row per subaccount used by any entry of the activity in the range,
    ''' grouped by subcuenta. Each row holds its concepto plus the linked client's or supplier's CIF
    ''' and address. The subaccount is written as stored, without formatosubcuentaContaplus, whereas
    ''' dir.csv uses the shortened form.
    ''' </summary>
    Private Sub ExportarExcelContaplusSubcuentas(bgwExportarContaplus As BackgroundWorker, fechadesde As String, fechaHasta As String, idActividad As Integer, directorio As String)
        Dim tablaSubcuentas As DataTable = consultar("SELECT
  cont_subcuentas.id,
  cont_subcuentas.subcuenta,
  cont_subcuentas.concepto,
  cont_subcuentas.origen,
  COALESCE(cp.cif) AS cif,
  COALESCE(cp.direccion) AS direccion,
  COALESCE(cp.codigopostal) AS codigopostal,
  COALESCE(cp.poblacion) AS poblacion,
  COALESCE(cp.provincia) AS provincia
FROM cont_subcuentas
JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta
JOIN cont_asientos ON cont_apuntes.idasiento = cont_asientos.id
LEFT JOIN (
  SELECT
    CAST('cliente' AS CHAR CHARACTER SET latin1) AS origen,
    id, cif, direccion, codigopostal, poblacion, provincia
  FROM ing_clientes
  UNION ALL
  SELECT
    CAST('proveedor' AS CHAR CHARACTER SET latin1) AS origen,
    id, cif, direccion, codigopostal, poblacion, provincia
  FROM gast_proveedores
) AS cp ON cont_subcuentas.origen = cp.origen
       AND cont_subcuentas.idorigen = cp.id
WHERE cont_asientos.fecha BETWEEN '" & formatoFechaDb(fechadesde) & "' AND '" & formatoFechaDb(fechaHasta) & "'
  AND cont_asientos.idactividad = " & idActividad & "
GROUP BY cont_subcuentas.subcuenta
ORDER BY cont_subcuentas.subcuenta;
", bdEmpresaServer)
        Dim x_Aplicacion As Excel.Application
        Dim x_Libro As Excel.Workbook
        Dim x_Hoja As Excel.Worksheet
        x_Aplicacion = CrearExcel()
        Try
        x_Aplicacion.Visible = False
        x_Libro = x_Aplicacion.Workbooks.Add
        x_Hoja = x_Libro.Worksheets(1)
        ' Text format keeps the TRUE/FALSE strings in these columns as entered.
        With x_Hoja
            .Columns("H").NumberFormat = "@"
            .Columns("J").NumberFormat = "@"
            .Columns("K").NumberFormat = "@"
            .Columns("P").NumberFormat = "@"
            .Columns("AA").NumberFormat = "@"
            .Columns("AB").NumberFormat = "@"
            .Columns("AC").NumberFormat = "@"
            .Columns("AD").NumberFormat = "@"
            .Columns("AE").NumberFormat = "@"
            .Columns("AH").NumberFormat = "@"
            .Columns("AI").NumberFormat = "@"
            .Columns("AJ").NumberFormat = "@"
            .Columns("AL").NumberFormat = "@"
            .Columns("AM").NumberFormat = "@"
            .Columns("AS").NumberFormat = "@"
            .Columns("AT").NumberFormat = "@"
        End With

        Dim subcuenta As String
        Dim fila As Integer = 1
        ' Rows start at 1 with no header, and one row is written per grouped subaccount.
        For i = 0 To tablaSubcuentas.Rows.Count - 1
            subcuenta = tablaSubcuentas.Rows(i).Item("subcuenta")
            With x_Hoja
                .Range("A" & fila).Value = subcuenta 'subcuenta
                .Range("B" & fila).Value = tablaSubcuentas.Rows(i).Item("concepto")
                .Range("C" & fila).Value = tablaSubcuentas.Rows(i).Item("cif")
                .Range("D" & fila).Value = tablaSubcuentas.Rows(i).Item("direccion")
                .Range("E" & fila).Value = tablaSubcuentas.Rows(i).Item("poblacion")
                .Range("F" & fila).Value = tablaSubcuentas.Rows(i).Item("provincia")
                .Range("G" & fila).Value = tablaSubcuentas.Rows(i).Item("codigopostal")
                .Range("H" & fila).Value = "FALSE"
                .Range("J" & fila).Value = "FALSE"
                .Range("K" & fila).Value = "FALSE"

                ' Column L is set only for 472 and 477 accounts; other accounts leave it blank.
                Select Case subcuenta.Substring(0, 3)
                    Case "472"
                        .Range("L" & fila).Value = "O"
                    Case "477"
                        .Range("L" & fila).Value = "G"
                End Select

                ' Accounts starting with 6 or 7 get P set to TRUE; every other account gets FALSE.
                If subcuenta.Substring(0, 1) = "6" Or subcuenta.Substring(0, 1) = "7" Then
                    .Range("P" & fila).Value = "TRUE"
                Else
                    .Range("P" & fila).Value = "FALSE"
                End If

                .Range("R" & fila).Value = 0
                .Range("R" & fila).NumberFormat = "###0.00"
                .Range("S" & fila).Value = 0
                .Range("S" & fila).NumberFormat = "###0.00"
                ' W is 1 only for the exact three-digit prefixes 400, 410, 430 and 440. For
                ' example, 43000012 matches, but 43100005 does not.
                If subcuenta.Substring(0, 3) = "400" Or subcuenta.Substring(0, 3) = "410" Or subcuenta.Substring(0, 3) = "430" Or subcuenta.Substring(0, 3) = "440" Then
                    .Range("W" & fila).Value = 1
                Else
                    .Range("W" & fila).Value = 0
                End If
                .Range("AA" & fila).Value = "FALSE"
                .Range("AB" & fila).Value = "FALSE"
                .Range("AC" & fila).Value = "FALSE"
                .Range("AD" & fila).Value = "FALSE"
                .Range("AE" & fila).Value = "FALSE"
                .Range("AF" & fila).Value = 0
                .Range("AF" & fila).NumberFormat = "###0.00"
                .Range("AG" & fila).Value = 0
                .Range("AH" & fila).Value = "FALSE"
                .Range("AI" & fila).Value = "FALSE"
                .Range("AJ" & fila).Value = "FALSE"
                .Range("AL" & fila).Value = "FALSE"
                .Range("AM" & fila).Value = "FALSE"
                .Range("AN" & fila).Value = 0

                .Range("AQ" & fila).Value = 0
                .Range("AS" & fila).Value = "FALSE"
                .Range("AT" & fila).Value = "FALSE"
                ' AW and AX repeat the CIF and concepto already written to columns C and B.
                .Range("AW" & fila).Value = tablaSubcuentas.Rows(i).Item("cif")
                .Range("AX" & fila).Value = tablaSubcuentas.Rows(i).Item("concepto")
            End With

            fila = fila + 1
        Next
        Dim direccion As String = directorio & "\" & "sub.csv"
        ' Saved the same way as dir.csv: active sheet only, with regional separators.
        x_Libro.SaveAs(direccion, Excel.XlFileFormat.xlCSV, Local:=True)
        Finally
        If x_Libro IsNot Nothing Then x_Libro.Close(False)
        x_Aplicacion.Quit()

        If x_Hoja IsNot Nothing Then Marshal.ReleaseComObject(x_Hoja)
        If x_Libro IsNot Nothing Then Marshal.ReleaseComObject(x_Libro)
        Marshal.ReleaseComObject(x_Aplicacion)

        x_Hoja = Nothing
        x_Libro = Nothing
        x_Aplicacion = Nothing

        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a visible Diario sheet from the rows already shown in lvListado. It writes a merged
    ''' title on row 1, the company CIF and name on row 2, the date range on row 3, a bordered
    ''' header on row 5, and one data row per list item from row 6.
    ''' </summary>
    Friend Sub ExportarExcel(bgwExportarExcel As BackgroundWorker, lvListado As ListView, fechaDesde As String, fechaHasta As String)
        Dim x_Aplicacion As Excel.Application
        Dim x_Hoja As Excel.Worksheet
        Dim fila2 As Excel.Range
        x_Aplicacion = CrearExcel()
        x_Aplicacion.Visible = False
        ' Only the first worksheet is kept; the new workbook itself is reached through Excel's own
        ' collections.
        x_Hoja = x_Aplicacion.Workbooks.Add.Worksheets(1)

        Dim fila As Integer = 1
        With x_Hoja

            fila2 = .Range("A" & fila & ":E" & fila)
            fila2.Merge(True)
            fila2.Value = "Diario"
            fila2.Font.Bold = True
            fila2.Font.Size = 18
            fila2.HorizontalAlignment = Excel.Constants.xlCenter
            fila = fila + 1
            fila2 = .Range("A" & fila)
            ' The labels of frmPrincipal are read through Invoke because this code runs on the
            ' BackgroundWorker thread, and Windows Forms controls must be read on their owning
            ' thread. First throws if no frmPrincipal is open.
            Dim principal As frmPrincipal = Application.OpenForms.OfType(Of frmPrincipal)().First()
            fila2.Value = CStr(principal.Invoke(New Func(Of String)(Function() principal.lbCif.Text & "  " & principal.lbNombre.Text)))
            fila2.Font.Bold = True
            fila = fila + 1
            fila2 = .Range("B" & fila & ":E" & fila)
            fila2.Merge(True)
            fila2.Value = "Entre " & fechaDesde & " y " & fechaHasta
            fila2.Font.Bold = True
            fila2.HorizontalAlignment = Excel.Constants.xlRight

            ' Two increments leave row 4 blank, so the header lands on row 5.
            fila = fila + 1
            fila = fila + 1
            ' Column A is text so the dates stay exactly as shown in the list.
            .Columns("A").NumberFormat = "@" 'defining cell as text cell
            fila2 = .Range("A" & fila)
            fila2.Value = "Fecha"
            fila2.ColumnWidth = 10
            fila2.Font.Bold = True
            fila2.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            fila2 = .Range("B" & fila)
            fila2.Value = "Cuenta"
            fila2.ColumnWidth = 75
            fila2.Font.Bold = True
            fila2.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            fila2 = .Range("C" & fila)
            fila2.Value = "concepto"
            fila2.ColumnWidth = 75
            fila2.Font.Bold = True
            fila2.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            fila2 = .Range("D" & fila)
            fila2.Value = "Debe"
            fila2.ColumnWidth = 13
            fila2.Font.Bold = True
            fila2.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            fila2 = .Range("E" & fila)
            fila2.Value = "Haber"
            fila2.ColumnWidth = 13
            fila2.Font.Bold = True
            fila2.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlMedium, Excel.XlColorIndex.xlColorIndexAutomatic, Excel.XlColorIndex.xlColorIndexAutomatic)
            fila = fila + 1
            ' Subitems 2 to 6 map to Fecha, Cuenta, concepto, Debe and Haber; subitems 0 and 1 are
            ' not exported.
            For i = 0 To lvListado.Items.Count - 1
                With x_Hoja
                    .Range("A" & fila).Value = lvListado.Items(i).SubItems(2).Text
                    .Range("B" & fila).Value = lvListado.Items(i).SubItems(3).Text
                    .Range("C" & fila).Value = lvListado.Items(i).SubItems(4).Text
                    Dim debe As String = lvListado.Items(i).SubItems(5).Text
                    ' An empty Debe or Haber text leaves the cell empty. Otherwise CDbl converts
                    ' it using the current culture and throws if the text is not numeric.
                    If debe <> "" Then
                        .Range("D" & fila).Value = CDbl(debe)
                        .Range("D" & fila).NumberFormat = "###0.00"
                    End If
                    Dim haber As String = lvListado.Items(i).SubItems(6).Text
                    If haber <> "" Then
                        .Range("E" & fila).Value = CDbl(haber)
                        .Range("E" & fila).NumberFormat = "###0.00"
                    End If

                End With
                fila = fila + 1
                bgwExportarExcel.ReportProgress(i)
            Next

        End With
        ' Excel is shown with the unsaved workbook and left running for the user. Only the .NET
        ' references are dropped, without Quit or ReleaseComObject, so the instance is not closed
        ' here.
        x_Aplicacion.Application.Visible = True
        x_Hoja = Nothing
        x_Aplicacion = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub


End Module
