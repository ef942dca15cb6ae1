' Builds one worksheet of received invoices and expenses for a fiscal year from a DataTable, and
' can also gather each invoice's PDF into a folder. recibidasGastos appends the sheet and writes
' the company header. It then calls cabezeraTabla for a two-row column header and writes one
' bordered row per record, using periodo and tipoFactura for derived cells. When soporte is set,
' each row also calls descargarFacturaRecibida, which copies or downloads that record's PDF into
' ruta. Any failure is added as a text message to the caller's erroresRequerimiento list, and
' agruparPdf is called once after the loop. Company data, storage settings and the connection mode
' come from the globals RWEMPRESA, RWCONTROL, IDEMPRESAACTIVA, PERMISO_CONEXION_LOCAL and
' PERMISO_CONEXION_REMOTA, which must be filled before any call.
Imports System.IO
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Module modRequerimientoAeatRecibidas

    ''' <summary>
    ''' Writes the whole sheet for one year. The exHoja passed in is never read: a new sheet is
    ''' always appended after the last one and assigned to the parameter. Because the parameter is
    ''' ByVal, the caller's variable does not see the new sheet. The sheet name is fixed, and Excel
    ''' refuses a name already used in the workbook, so calling this twice on the same workbook
    ''' fails at the rename. ruta must be an existing folder when soporte is True, because PDFs are
    ''' written directly into it.
    ''' </summary>
    Friend Sub recibidasGastos(exLibro As Excel.Workbook, exHoja As Excel.Worksheet, ejercicio As Integer, tbRecibidas As DataTable, ruta As String, erroresRequerimiento As List(Of String), soporte As Boolean)
        exHoja = exLibro.Worksheets.Add(After:=exLibro.Worksheets(exLibro.Worksheets.Count))
        exHoja.Name = "RECIBIDAS_GASTOS"
        ' Font and width apply to every cell of the sheet. cabezeraTabla later narrows or widens
        ' most columns, so the width of 17 only remains on the columns it does not touch.
        exHoja.Cells.Font.Name = "Calibri"
        exHoja.Cells.Font.Size = 9
        exHoja.Cells.ColumnWidth = 17

        Dim fila As Integer = 1
        ' The title goes on row 1. Merge(True) merges row by row, and with a single row it yields
        ' one block from J to Z.
        With exHoja.Range("J" & fila & ":Z" & fila)
            .Merge(True)
            .Value = "LIBRO REGISTRO FACTURAS RECIBIDAS Y LIBRO REGISTRO DE COMPRAS Y GASTOS"
            .Font.Bold = True
            .Font.Size = 12
            .HorizontalAlignment = Constants.xlCenter
        End With
        fila += 1

        ' Rows 2 to 5 hold the identification lines in column I: ejercicio, the company "cif", a
        ' literal "R", and the name built below. fila advances by one after each line.
        exHoja.Range("I" & fila).Value = "Ejercicio:" & ejercicio
        fila += 1
        exHoja.Range("I" & fila).Value = "NIF:" & RWEMPRESA.Item("cif")
        fila += 1
        exHoja.Range("I" & fila).Value = "R"
        fila += 1
        ' The surnames are joined and trimmed. Only when something remains is ", " appended before
        ' "nombre". For example, apellido1 "A", apellido2 "B" and nombre "C" give "A B, C". Two
        ' empty surnames leave just "C", with no stray comma.
        Dim rz As String = (RWEMPRESA.Item("apellido1") & " " & RWEMPRESA.Item("apellido2")).ToString.Trim
        If rz <> "" Then
            rz = String.Concat(rz, ", ")
        End If
        rz = rz & RWEMPRESA.Item("nombre")
        exHoja.Range("I" & fila).Value = "NOMBRE O RAZÓN SOCIAL:" & rz
        fila += 1
        'linea de la cabezera
        Dim filaInicioTabla As Integer = fila
        ' Row trace: fila is 6 here, cabezeraTabla bumps it to 7 (so row 6 stays blank), writes
        ' labels in rows 7 and 8, and returns 7. Adding 2 gives 9, the first data row directly
        ' under the header.
        fila = cabezeraTabla(exHoja, filaInicioTabla)
        fila += 2

        ' One sheet row per DataTable row, in table order. An empty table writes only the headers,
        ' but with soporte set it still reaches agruparPdf.
        For i As Integer = 0 To tbRecibidas.Rows.Count - 1
            ' Item returns Object, and the implicit conversion to Double throws on DBNull.
            ' "importe", "iva", "re" and "ret" must therefore be numeric and non-null in every
            ' row.
            Dim totImporte As Double = tbRecibidas.Rows(i).Item("importe")
            Dim pctIva As Double = tbRecibidas.Rows(i).Item("iva")
            Dim importeIva As Double = totImporte * (pctIva / 100)
            Dim pctRe As Double = tbRecibidas.Rows(i).Item("re")
            Dim importeRe As Double = totImporte * (pctRe / 100)
            Dim pctRetencion As Double = tbRecibidas.Rows(i).Item("ret")
            Dim importeRetencion As Double = totImporte * (pctRetencion / 100)
            ' Every amount is derived from the base in "importe" and the three percentages. IVA
            ' and RE are added and the retention is subtracted. Example: base 100, IVA 21, RE 5.2,
            ' ret 15 gives 21 + 5.2 - 15, for a total of 111.2.
            Dim importeTotal As Double = totImporte + importeIva + importeRe - importeRetencion
            ' Column A repeats the ejercicio argument on every row, not a year taken from the
            ' record's date.
            With exHoja.Range("A" & fila)
                .Value = ejercicio
                .HorizontalAlignment = Constants.xlCenter
            End With
            'periodo
            With exHoja.Range("B" & fila)
                .Value = periodo(CDate(tbRecibidas.Rows(i).Item("fecha")))
                .NumberFormat = "@"
                .HorizontalAlignment = Constants.xlCenter
            End With
            'Si no es judicial D30, emitida A00 o recibida R00
            With exHoja.Range("C" & fila)
                ' Column C always gets the literal "A", whatever the record holds.
                .Value = "A"
                .HorizontalAlignment = Constants.xlCenter
            End With
            'Actividad
            With exHoja.Range("D" & fila)
                ' The text format is applied before the value so that "03" is stored as text with
                ' its leading zero. Writing the value first would let Excel turn it into the
                ' number 3.
                .NumberFormat = "@"
                .Value = "03"
                .HorizontalAlignment = Constants.xlCenter
            End With
            'epígrafe
            With exHoja.Range("E" & fila)
                .Value = tbRecibidas.Rows(i).Item("epigrafe")
                .HorizontalAlignment = Constants.xlCenter
            End With
            'tipo factura F1 o F2
            With exHoja.Range("F" & fila)
                ' F1 or F2, decided only by whether "cif" is null; see tipoFactura.
                .Value = tipoFactura(tbRecibidas.Rows(i))
                .HorizontalAlignment = Constants.xlCenter
            End With
            'Consepto de gasto
            With exHoja.Range("G" & fila)
                ' The expense concept is "G" followed by the record's "codigo", so codigo 5 gives
                ' "G5".
                .Value = "G" & tbRecibidas.Rows(i).Item("codigo")
                .HorizontalAlignment = Constants.xlCenter
            End With
            '============= gasto ====================
            'Gasto deducible
            If totImporte <> 0 Then
                With exHoja.Range("H" & fila)
                    .Value = totImporte
                    .NumberFormat = "###0.00"
                End With
            End If
            'fecha
            With exHoja.Range("I" & fila)
                ' The date is written as a text string in the current culture's short date format.
                ' The text format is set first so Excel does not parse the string back into a date
                ' serial.
                .NumberFormat = "@"
                .Value = CDate(tbRecibidas.Rows(i).Item("fecha")).ToShortDateString
                .HorizontalAlignment = Constants.xlCenter
            End With
            'NºFactura
            With exHoja.Range("K" & fila)
                ' Text format keeps invoice numbers such as leading-zero or hyphenated series
                ' exactly as stored.
                .NumberFormat = "@"
                .Value = tbRecibidas.Rows(i).Item("documento")
            End With
            'NIF Expedidor
            Dim nif As String = ""
            ' AndAlso keeps the "0T" comparison from running on a DBNull value. Column R stays
            ' empty both when "cif" is null and when it equals "0T"; any other value is copied as
            ' is.
            If Not IsDBNull(tbRecibidas.Rows(i).Item("cif")) AndAlso tbRecibidas.Rows(i).Item("cif") <> "0T" Then
                nif = tbRecibidas.Rows(i).Item("CIF")
            End If
            exHoja.Range("R" & fila).Value = nif
            ' The supplier name in column S is written unconditionally, so a DBNull "sujeto"
            ' simply leaves the cell empty.
            exHoja.Range("S" & fila).Value = tbRecibidas.Rows(i).Item("sujeto")
            'Total factura
            If importeTotal <> 0 Then
                ' Column Z holds the derived total from the comment above, not a stored figure, so
                ' it is only as exact as Double arithmetic on the percentages.
                With exHoja.Range("Z" & fila)
                    .Value = importeTotal
                    .NumberFormat = "###0.00"
                End With
            End If
            'Base imponible
            If totImporte <> 0 Then
                With exHoja.Range("AA" & fila)
                    .Value = totImporte
                    .NumberFormat = "###0.00"
                End With
            End If
            'Tipo iva
            If pctIva <> 0 Then
                ' Column AB holds the IVA rate as a percentage number, for example 21.00, not a
                ' fraction.
                With exHoja.Range("AB" & fila)
                    .Value = pctIva
                    .NumberFormat = "###0.00"
                End With
            End If
            'Cuota iva soportada
            If importeIva <> 0 Then
                ' The same IVA amount fills both "Cuota IVA Soportado" (AC) and "Cuota Deducible"
                ' (AD), so the whole supported quota is shown as deductible. Both cells are
                ' skipped together when it is zero.
                With exHoja.Range("AC" & fila)
                    .Value = importeIva
                    .NumberFormat = "###0.00"
                End With
                'Cuota Deducible
                With exHoja.Range("AD" & fila)
                    .Value = importeIva
                    .NumberFormat = "###0.00"
                End With
            End If
            'Recargo de equivalencia tipo
            If pctRe <> 0 Then
                ' The equivalence surcharge rate and its amount are written independently. A
                ' nonzero rate on a zero base gives a rate in AE but an empty AF.
                With exHoja.Range("AE" & fila)
                    .Value = pctRe
                    .NumberFormat = "###0.00"
                End With
            End If
            'Recargo de equivalencia cuota
            If importeRe <> 0 Then
                With exHoja.Range("AF" & fila)
                    .Value = importeRe
                    .NumberFormat = "###0.00"
                End With
            End If
            'Retención IRPF tipo
            If pctRetencion <> 0 Then
                ' The retention rate goes to AK and the amount in the next block goes to AL. The
                ' amount is the same figure subtracted from the total in column Z.
                With exHoja.Range("AK" & fila)
                    .Value = pctRetencion
                    .NumberFormat = "###0.00"
                End With
            End If
            'Retención IRPF Importe retenido 30/31
            If importeRetencion <> 0 Then
                With exHoja.Range("AL" & fila)
                    .Value = importeRetencion
                    .NumberFormat = "###0.00"
                End With
            End If
            ' Each cell from A to AP gets its own thin border, empty cells included. This draws a
            ' full grid over the same column span as the header.
            Dim rango2 As Excel.Range
            rango2 = exHoja.Range("A" & fila & ":AP" & fila)
            For Each cl As Excel.Range In rango2
                cl.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
            Next

            ' registro is the zero-based loop index, so files are named fact_recibida_0.pdf,
            ' fact_recibida_1.pdf and so on in table order. A False result, whatever its cause,
            ' adds one message built from fecha, documento and sujeto, and the sheet row is
            ' written regardless.
            If soporte Then
                If Not descargarFacturaRecibida(tbRecibidas.Rows(i), RWEMPRESA, ruta, i, ejercicio) Then
                    erroresRequerimiento.Add("Falta fact. recibida: " & CDate(tbRecibidas.Rows(i).Item("fecha")).ToShortDateString & " Num." & tbRecibidas.Rows(i).Item("documento") & " de " & tbRecibidas.Rows(i).Item("sujeto"))
                End If
            End If

            ' fila advances once per record, so sheet rows stay in step with table rows even when
            ' a PDF is missing.
            fila += 1
        Next

        'agrupar pdf

        If soporte Then
            ' The prefix passed here is the same one descargarFacturaRecibida uses when naming
            ' files, and it runs only after every row has been processed.
            agruparPdf(ruta, "fact_recibida", "facts_recidas.pdf")
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when a PDF was placed at ruta\fact_recibida_&lt;registro&gt;.pdf. It
    ''' returns False when "pdf" is false, when neither connection flag is set, when the local
    ''' source file does not exist, or when the download throws. "pdf" is evaluated as a Boolean, so
    ''' a DBNull there raises an exception instead of returning False.
    ''' </summary>
    Function descargarFacturaRecibida(rwRecibida As DataRow, rwEmpresa As DataRow, ruta As String, registro As Integer, ejercicio As Integer) As Boolean
        Dim estado As Boolean = False
        If rwRecibida.Item("pdf") Then
            ' Select Case True runs the first case whose flag is True. If both connection flags
            ' are set, the local copy wins; if neither is, nothing runs and estado stays False.
            Select Case True
                Case PERMISO_CONEXION_LOCAL
                    Dim idFactRec As Integer = rwRecibida.Item("id")
                    Dim filePathLocal As String = My.Application.Info.DirectoryPath
                    ' The storage root defaults to the application folder. A non-null, non-empty
                    ' "almacenamiento_archivos" in RWCONTROL replaces it.
                    If Not IsDBNull(RWCONTROL.Item("almacenamiento_archivos")) AndAlso RWCONTROL.Item("almacenamiento_archivos") <> "" Then
                        filePathLocal = RWCONTROL.Item("almacenamiento_archivos")
                    End If
                    ' Every "/" in the full string, root included, becomes "\". For example, root
                    ' C:\datos, company 4 and record id 12 give
                    ' C:\datos\archivo\emp_4\<ejercicio>\gastos\factura_12.pdf.
                    Dim origen As String = (filePathLocal & "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/gastos/factura_" & idFactRec & ".pdf").Replace("/", "\")
                    Dim destino As String = ruta & "\fact_recibida_" & registro & ".pdf"
                    ' Checking existence first turns a missing file into a False result instead of
                    ' an exception. Errors during the copy itself are not caught here.
                    If File.Exists(origen) Then
                        FileCopy(origen, destino)
                        estado = True
                    Else
                        estado = False
                    End If

                Case PERMISO_CONEXION_REMOTA
                    'definimos el registro
                    Dim idFactRec As Integer = rwRecibida.Item("id")
                    ' This path keeps forward slashes because it becomes part of a URL. It mirrors
                    ' the local layout archivo/emp_<company>/<ejercicio>/gastos/factura_<id>.pdf.
                    Dim pathal As String = "/archivo/emp_" & modComunes.IDEMPRESAACTIVA & "/" & ejercicio & "/gastos/factura_" & idFactRec & ".pdf"
                    ' No separator is added, so the "webservice" value must be the exact URL
                    ' prefix the path is appended to.
                    Dim origen As String = (RWCONTROL.Item("webservice") & pathal)
                    Dim clienteWeb As New Net.WebClient
                    ' Any exception from the download, such as network errors or HTTP failures, is
                    ' swallowed and reported only as False. Finally disposes the client on both
                    ' the success and failure paths.
                    Try
                        clienteWeb.DownloadFile(origen, ruta & "\fact_recibida_" & registro & ".pdf")
                        estado = True
                    Catch ex As Exception
                        estado = False
                    Finally
                        clienteWeb.Dispose()
                    End Try
            End Select
        End If
        Return estado
    End Function

    ''' <summary>
    ''' True only when TipoCif returns exactly "Persona fisica"; any other result, including a
    ''' different spelling or case, gives False.
    ''' </summary>
    Private Function personaFisica(cif As String) As Boolean
        Dim esFisica As Boolean
        If modFunciones_comunes.TipoCif(cif) = "Persona fisica" Then
            esFisica = True
        Else
            esFisica = False
        End If

        Return esFisica
    End Function

    ''' <summary>
    ''' The only test is whether "cif" is null. A row whose cif is "0T" still gets F1 here, even
    ''' though recibidasGastos leaves its NIF cell blank.
    ''' </summary>
    Private Function tipoFactura(rwEmitida As DataRow) As String
        Dim tipoFact As String
        If Not IsDBNull(rwEmitida.Item("cif")) Then
            tipoFact = "F1"
        Else
            tipoFact = "F2"
        End If
        Return tipoFact
    End Function

    ''' <summary>
    ''' Writes the two-row header starting one row below the given row, and returns that first
    ''' header row. Group headers sit in the upper row, merged across their columns, with one
    ''' sub-label per column in the lower row. Single headers are merged down across both rows.
    ''' Columns A to AP are covered, matching the span bordered for each data row.
    ''' </summary>
    Private Function cabezeraTabla(exHoja As Excel.Worksheet, fila As Integer) As Integer
        ' The increment leaves the incoming row empty as a spacer between the identification lines
        ' and the table.
        fila += 1
        ' Columns A and B share an upper label merged across both, with "Ejercicio" and "Periodo"
        ' written under them in the lower row.
        With exHoja.Range("A" & fila & ":B" & fila)
            .Merge(True)
            .Value = "Autoliquidación"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        'linea de la primera fila
        With exHoja.Range("A" & (fila + 1))
            .Merge(True)
            .Value = "Ejercicio"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("B" & (fila + 1))
            .Merge(True)
            .Value = "Periodo"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("C" & fila & ":E" & fila)
            .Merge(True)
            .Value = "Actividad"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("C" & (fila + 1))
            .Merge(True)
            .Value = "Código"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("D" & (fila + 1))
            .Merge(True)
            .Value = "Tipo"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("E" & (fila + 1))
            .Merge(True)
            .Value = "Grupo o Epígrafe del IAE"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' Merging the two-row range makes the top-left cell hold the merged area's value, which is
        ' why the label is written through Cells(1). Wrapping lets long labels fit the narrow
        ' widths set at the end.
        With exHoja.Range("F" & fila & ":F" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Tipo de Factura"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("G" & fila & ":G" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Concepto de Gasto"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("H" & fila & ":H" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Gasto Deducible"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("I" & fila & ":I" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Fecha Expedición"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("J" & fila & ":J" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Fecha Operación"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' The invoice identification group spans K and L. In the data rows only K receives the
        ' invoice number, and L stays empty.
        With exHoja.Range("K" & fila & ":L" & fila)
            .Merge(True)
            .Value = "Identificación de la Factura del expedidor"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("K" & (fila + 1))
            .Merge(True)
            .Value = "(Serie-Número)"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("L" & (fila + 1))
            .Merge(True)
            .Value = "(Numero-Final)"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("M" & fila & ":M" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Fecha Recepción"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("N" & fila & ":N" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Número Recepción"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("O" & fila & ":O" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Número Recepción Final"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' The NIF group spans P to R, but the data loop fills only R. Type (P) and country code
        ' (Q) stay empty.
        With exHoja.Range("P" & fila & ":R" & fila)
            .Merge(True)
            .Value = "NIF Expedidor"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("P" & (fila + 1))
            .Merge(True)
            .Value = "Tipo"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("Q" & (fila + 1))
            .Merge(True)
            .Value = "Código País"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("R" & (fila + 1))
            .Merge(True)
            .Value = "Identificación"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' Column S, the supplier name, is the widest column (33) because it is the free-text field
        ' written on every row.
        With exHoja.Range("S" & fila & ":S" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Nombre Expedidor"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' Columns T to Y are labelled here, but the data loop writes nothing to them, so they
        ' appear as empty bordered cells.
        With exHoja.Range("T" & fila & ":T" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Clave de Operación"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("U" & fila & ":U" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Bien de Inversión"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("V" & fila & ":V" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Inversión del sujeto pasivo"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("W" & fila & ":W" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Deducible en Periodo Posterior"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("X" & fila & ":Y" & fila)
            .Merge(True)
            .Value = "Periodo Deducción"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("X" & (fila + 1))
            .Merge(True)
            .Value = "Ejercicio"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("Y" & (fila + 1))
            .Merge(True)
            .Value = "Periodo"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' Column Z is the last column under the title merged in row 1. It carries the computed
        ' invoice total.
        With exHoja.Range("Z" & fila & ":Z" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Total Factura"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AA" & fila & ":AA" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Base Imponible"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AB" & fila & ":AB" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Tipo de IVA"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AC" & fila & ":AC" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Cuota IVA Soportado"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AD" & fila & ":AD" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Cuota Deducible"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AE" & fila & ":AE" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Tipo de Recargo Eq."
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AF" & fila & ":AF" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Cuota Recargo Eq."
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' This group label is long but is merged across four columns without wrapping, so it can
        ' spill or clip depending on the widths of AG to AJ, which keep the sheet default of 17.
        With exHoja.Range("AG" & fila & ":AJ" & fila)
            .Merge(True)
            .Value = "Pago (Operación Criterio de Caja de IVA y/o artículo 7.2.1º de Reglamento del IRPF)"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AG" & (fila + 1))
            .Merge(True)
            .Value = "Fecha"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AH" & (fila + 1))
            .Merge(True)
            .Value = "Importe"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AI" & (fila + 1))
            .Merge(True)
            .Value = "Medio Utilizado"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AJ" & (fila + 1))
            .Merge(True)
            .Value = "Identificación Medio Utilizado"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' AK and AL are the only columns after AF that the data loop fills, with the retention
        ' rate and amount.
        With exHoja.Range("AK" & fila & ":AK" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Tipo Retención del IRPF"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AL" & fila & ":AL" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Importe Retenido del IRPF"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AM" & fila & ":AM" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Registro Acuerdo Facturación"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AN" & fila & ":AO" & fila)
            .Merge(True)
            .Value = "Inmueble"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AN" & (fila + 1))
            .Merge(True)
            .Value = "Situación"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AO" & (fila + 1))
            .Merge(True)
            .Value = "Referencia Catastral"
            .Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' AP is the last header column. The data rows border the span A to AP, so adding a column
        ' here also needs that range widened to keep the grid aligned.
        With exHoja.Range("AP" & fila & ":AP" & (fila + 1))
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Referencia Externa"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Constants.xlCenter
            .VerticalAlignment = Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin, Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' Setting ColumnWidth through one cell resizes the whole column. Columns not listed here
        ' (E, K to P and AA to AP) keep the width of 17 set for the whole sheet.
        exHoja.Range("A" & fila).ColumnWidth = 7
        exHoja.Range("B" & fila).ColumnWidth = 7
        exHoja.Range("C" & fila).ColumnWidth = 7
        exHoja.Range("D" & fila).ColumnWidth = 7
        exHoja.Range("F" & fila).ColumnWidth = 7
        exHoja.Range("G" & fila).ColumnWidth = 9
        exHoja.Range("H" & fila).ColumnWidth = 10
        exHoja.Range("I" & fila).ColumnWidth = 12
        exHoja.Range("J" & fila).ColumnWidth = 12
        exHoja.Range("Q" & fila).ColumnWidth = 7
        exHoja.Range("R" & fila).ColumnWidth = 11
        exHoja.Range("S" & fila).ColumnWidth = 33
        exHoja.Range("T" & fila).ColumnWidth = 11
        exHoja.Range("U" & fila).ColumnWidth = 11
        exHoja.Range("V" & fila).ColumnWidth = 11
        exHoja.Range("W" & fila).ColumnWidth = 11
        exHoja.Range("X" & fila).ColumnWidth = 11
        exHoja.Range("Y" & fila).ColumnWidth = 11
        exHoja.Range("Z" & fila).ColumnWidth = 11
        ' The returned value is the upper header row, not the lower one. The caller adds 2 to
        ' reach the first data row.
        Return fila
    End Function

End Module
