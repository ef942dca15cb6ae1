' Builds an investment-goods register sheet in an Excel workbook through Office interop and can
' also gather each good's PDF invoice into a folder. bienes adds the sheet and writes the company
' header from RWEMPRESA. It lets cabezeraTabla draw the two-row column heading, then writes one
' row per DataTable row starting just below it. When soporte is set, each row is passed to
' descargarFacturaBien, missing invoices are appended to erroresRequerimiento, and agruparPdf is
' called once at the end. The column letters bienes fills must line up with the headings
' cabezeraTabla draws.
Imports Microsoft.Office.Interop

''' <summary>
''' The module declares procedures only and no fields of its own; company, control and connection
''' data are read from shared values such as RWEMPRESA, RWCONTROL, IDEMPRESAACTIVA and the two
''' connection flags.
''' </summary>
Module modRequerimientoAeatBienes


    ''' <summary>
    ''' Appends and fills the sheet. exHoja is passed ByVal, so the sheet created here replaces only
    ''' the local reference, and the caller reaches it through exLibro. When soporte is True, ruta
    ''' must be an existing folder, because invoice copies are written into it as fact_bien_N.pdf.
    ''' In that case erroresRequerimiento must not be Nothing; entries are only ever added to it.
    ''' </summary>
    Friend Sub bienes(ByVal exLibro As Excel.Workbook, ByVal exHoja As Excel.Worksheet, ByVal ejercicio As Integer, ByVal tbBienesInversion As DataTable, ByVal ruta As String, ByVal erroresRequerimiento As List(Of String), soporte As Boolean)

        ' Worksheets.Add takes Before and After; passing the last sheet as the After argument puts
        ' the new sheet at the end of the workbook.
        exHoja = exLibro.Worksheets.Add(, exLibro.Worksheets(exLibro.Worksheets.Count))
        ' Sheet names must be unique within a workbook, so calling bienes twice on the same
        ' workbook makes Excel reject this name.
        exHoja.Name = "BIENES-INVERSIÓN"
        exHoja.Cells.Font.Name = "Calibri"
        exHoja.Cells.Font.Size = 9
        ' 17 is the starting width for every column; cabezeraTabla later resizes selected columns,
        ' and those it does not touch (E, K, N to P, and AA onward) keep this width.
        exHoja.Cells.ColumnWidth = 17


        ' fila is the next row to write; the company header uses rows 1 to 5, before the table
        ' heading.
        Dim fila As Integer = 1

        'primera fila nombre y rentas
        With exHoja.Range("K" & fila & ":" & "S" & fila)
            ' Merge(True) merges across each row of the range; with a single row, K to S becomes
            ' one cell holding the title.
            .Merge(True)
            .Value = "LIBRO REGISTRO DE BIENES DE INVERSIÓN"
            .Font.Bold = True
            .Font.Size = 12
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With

        fila += 1
        exHoja.Range("K" & fila).Value = "Ejercicio:" & ejercicio

        fila += 1
        ' RWEMPRESA is the active company's data row; its value is appended straight after the
        ' label with no space.
        exHoja.Range("K" & fila).Value = "NIF:" & RWEMPRESA("cif")

        fila += 1
        exHoja.Range("K" & fila).Value = "S"

        fila += 1
        ' Surnames are joined with a space and trimmed, so a missing second surname leaves no
        ' trailing space; the comma separator is added only when some surname remains. Example:
        ' surnames X and Y with name Z give "X Y, Z"; with both surnames empty the result is just
        ' Z.
        Dim cliente As String = (RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2")).ToString.Trim
        If cliente <> "" Then
            cliente &= ", "
        End If
        cliente &= RWEMPRESA("nombre")

        exHoja.Range("I" & fila).Value = "NOMBRE O RAZÓN SOCIAL:" & cliente


        fila += 1
        ' primeraFila holds row 6, the row before the table heading, and is handed to
        ' cabezeraTabla as its starting point.
        Dim primeraFila As Integer = fila

        ' cabezeraTabla advances one row before drawing, so with primeraFila = 6 it draws the
        ' heading in rows 7 and 8 and returns 7.
        fila = cabezeraTabla(exHoja, primeraFila)

        ' Skips both heading rows: 7 + 2 = 9 is the first data row.
        fila += 2
        Dim base As Double
        Dim iva As Double

        Dim re As Double
        Dim imre As Double
        Dim ret As Double
        Dim imret As Double

        ' One sheet row per DataTable row, in table order. An empty table leaves only the header
        ' and heading, and with soporte set agruparPdf is still called.
        For regi% = 0 To tbBienesInversion.Rows.Count - 1

            ' These four fields are assigned to Double by implicit conversion, so they must hold
            ' numbers; a DBNull raises InvalidCastException and stops the sheet partway through.
            base = tbBienesInversion.Rows(regi).Item("importe")
            iva = tbBienesInversion.Rows(regi).Item("iva")
            re = tbBienesInversion.Rows(regi).Item("re")
            ret = tbBienesInversion.Rows(regi).Item("ret")
            ' re and ret are percentages: base 1000 with re 5.2 gives imre = 1000 * 0.052 = 52.
            imre = base * (re / 100)
            imret = base * (ret / 100)

            Dim rango As Excel.Range

            rango = exHoja.Range("A" & fila)
            ' Column A repeats the fiscal year on every row, under the Ejercicio sub-heading.
            rango.Value = ejercicio
            rango.HorizontalAlignment = Excel.Constants.xlCenter

            rango = exHoja.Range("B" & fila)
            ' periodo turns the row's date into the period label, and the cell is then formatted
            ' as text.
            rango.Value = periodo(tbBienesInversion.Rows(regi).Item("fecha"))
            rango.NumberFormat = "@"
            rango.HorizontalAlignment = Excel.Constants.xlCenter

            rango = exHoja.Range("C" & fila)
            rango.Value = "A"
            rango.HorizontalAlignment = Excel.Constants.xlCenter

            ' Text format is applied before the value so that "03" keeps its leading zero instead
            ' of being stored as the number 3; column L uses the same order for "01".
            rango = exHoja.Range("D" & fila)
            rango.NumberFormat = "@"
            rango.Value = "03"
            rango.HorizontalAlignment = Excel.Constants.xlCenter

            rango = exHoja.Range("E" & fila)
            ' The IAE group or section goes under the Grupo o Epígrafe heading.
            rango.Value = tbBienesInversion.Rows(regi).Item("epigrafe")
            rango.HorizontalAlignment = Excel.Constants.xlCenter

            rango = exHoja.Range("F" & fila)
            ' Only the first two characters of subcuenta go under Tipo de Bien, so "2170001" gives
            ' "21". A subcuenta shorter than two characters makes Substring throw
            ' ArgumentOutOfRangeException.
            rango.Value = tbBienesInversion.Rows(regi).Item("subcuenta").ToString.Substring(0, 2)
            rango.HorizontalAlignment = Excel.Constants.xlCenter

            ' G, the Identificador sub-heading, gets an empty value. H, Literal, gets the bien
            ' field with "H" in front, so bien "Furgoneta" gives "HFurgoneta".
            exHoja.Range("G" & fila).Value = ""

            exHoja.Range("H" & fila).Value = "H" & tbBienesInversion.Rows(regi).Item("bien")

            rango = exHoja.Range("I" & fila)
            rango.NumberFormat = "@"
            ' Item returns Object, so fecha is reached through late binding and must hold a Date.
            ' ToShortDateString follows the current culture, and the text format set first keeps
            ' Excel from turning the string back into a date.
            rango.Value = tbBienesInversion.Rows(regi).Item("fecha").ToShortDateString
            rango.HorizontalAlignment = Excel.Constants.xlCenter

            rango = exHoja.Range("J" & fila)
            ' The same base fills both the acquisition value in J and the amortizable value in K.
            rango.Value = base
            rango.NumberFormat = "###0.00"

            rango = exHoja.Range("K" & fila)
            rango.Value = base
            rango.NumberFormat = "###0.00"

            rango = exHoja.Range("L" & fila)
            rango.NumberFormat = "@"
            rango.Value = "01"
            rango.HorizontalAlignment = Excel.Constants.xlCenter

            rango = exHoja.Range("M" & fila)
            ' M takes the row's porcentaje as given, shown with two decimals; no amortization
            ' amount is derived from it, so N to Q stay empty.
            rango.Value = tbBienesInversion.Rows(regi).Item("porcentaje")
            rango.NumberFormat = "###0.00"


            ' R repeats the purchase date as the issue date, formatted as text like column I. T,
            ' V, W and X are not written, so they stay empty in every data row.
            rango = exHoja.Range("R" & fila)
            rango.NumberFormat = "@"
            rango.Value = tbBienesInversion.Rows(regi).Item("fecha").ToShortDateString
            rango.HorizontalAlignment = Excel.Constants.xlCenter


            rango = exHoja.Range("S" & fila)
            rango.NumberFormat = "@"
            ' documento is stored as text, so series-number strings with leading zeros are kept as
            ' they are.
            rango.Value = tbBienesInversion.Rows(regi).Item("documento")
            rango.HorizontalAlignment = Excel.Constants.xlCenter

            rango = exHoja.Range("U" & fila)
            rango.NumberFormat = "@"
            ' U numbers the rows 1, 2, 3 and so on in table order. This is regi + 1, while the
            ' copied invoice file uses regi itself, so the row numbered 1 corresponds to
            ' fact_bien_0.pdf.
            rango.Value = (regi + 1)
            rango.HorizontalAlignment = Excel.Constants.xlCenter

            Dim cif As String = ""
            ' The CIF stays blank when it is DBNull or equals "0T"; AndAlso keeps the comparison
            ' from running on DBNull. "cif" and "CIF" reach the same column, because DataTable
            ' column lookup ignores case when only one column matches.
            If Not IsDBNull(tbBienesInversion.Rows(regi).Item("cif")) AndAlso tbBienesInversion.Rows(regi).Item("cif") <> "0T" Then
                cif = CStr(tbBienesInversion.Rows(regi).Item("CIF"))
            End If
            exHoja.Range("Y" & fila).Value = cif

            ' Z receives the sujeto field under the Nombre Expedidor heading.
            exHoja.Range("Z" & fila).Value = tbBienesInversion.Rows(regi).Item("sujeto")

            ' Zero amounts are skipped, so the cell stays empty rather than showing 0.00; iva and
            ' imre below follow the same rule.
            If base <> 0 Then

                rango = exHoja.Range("AA" & fila)
                rango.Value = base
                rango.NumberFormat = "###0.00"

            End If

            If iva <> 0 Then

                rango = exHoja.Range("AB" & fila)
                rango.Value = iva
                rango.NumberFormat = "###0.00"

            End If

            ' imre goes into both AC and AD, under Prorrata Definitiva and Cuota Deducible; with
            ' re = 0 both cells stay empty.
            If imre <> 0 Then
                rango = exHoja.Range("AC" & fila)
                rango.Value = imre
                rango.NumberFormat = "###0.00"

                rango = exHoja.Range("AD" & fila)
                rango.Value = imre
                rango.NumberFormat = "###0.00"
            End If


            ' Outlining each cell of A to AN (40 columns) one by one gives every cell its own thin
            ' border, matching the full width of the heading.
            Dim range1 = exHoja.Range("A" & fila & ":" & "AN" & fila)
            For Each celd As Excel.Range In range1
                celd.BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                           Excel.XlColorIndex.xlColorIndexAutomatic)
            Next

            ' Each row's invoice is fetched while that row is written; regi becomes the file
            ' suffix.
            If soporte Then
                Dim existe As Boolean = modRequerimientoAeatBienes.descargarFacturaBien(tbBienesInversion.Rows(regi), RWEMPRESA, ruta, regi, ejercicio)
                If Not existe Then
                    ' The message names the invoice by date, document number and sujeto. It is
                    ' added whenever descargarFacturaBien returns False: when the row's pdf flag
                    ' is off, when neither connection flag is set, or when the copy source or
                    ' download is missing.
                    erroresRequerimiento.Add("Falta fact. Bien de inversion: " & tbBienesInversion.Rows(regi).Item("fecha").ToShortDateString & " Num." & tbBienesInversion.Rows(regi).Item("documento") & " de " & tbBienesInversion.Rows(regi).Item("sujeto"))
                End If
            End If


            ' Moves to the next sheet row, which stays in step with regi: row 9 + regi.
            fila += 1
        Next

        If soporte Then
            ' Runs once, after every row, so all fact_bien_N.pdf copies already sit in ruta. It
            ' receives the folder, that file prefix and facts_bienes.pdf as the output name.
            modFunciones_comunes.agruparPdf(ruta, "fact_bien", "facts_bienes.pdf")
        End If

    End Sub

    ''' <summary>
    ''' Copies or downloads one good's invoice into ruta as fact_bien_&lt;registro&gt;.pdf and
    ''' returns True only when that succeeds. Rows whose pdf flag is False return False at once,
    ''' with no disk or network access.
    ''' </summary>
    Public Function descargarFacturaBien(ByVal rwRecibida As DataRow, ByVal rwEmpresa As DataRow, ByVal ruta As String, registro As Integer, ejercicio As Integer) As Boolean

        Dim resultado As Boolean = False

        ' CBool needs a non-null pdf field; a DBNull here throws InvalidCastException.
        Dim tiene_pdf = CBool(rwRecibida("pdf"))

        If tiene_pdf Then

            ' Select Case True runs the first Case whose flag is True, so the local connection
            ' wins when both are set. When neither is set, nothing is copied and the result stays
            ' False.
            Select Case True
                Case PERMISO_CONEXION_LOCAL

                    ' ======================================================
                    '   OPCIÓN 0 - CONEXION LOCAL (YA SIN VISUAL BASIC 6)
                    ' ======================================================

                    Dim iddoc As Integer = CInt(rwRecibida("id"))

                    ' Invoices are looked up under the application folder unless RWCONTROL gives a
                    ' non-empty storage location.
                    Dim ruta_archivo As String = My.Application.Info.DirectoryPath

                    ' IsDBNull is tested first, and AndAlso skips the string comparison for
                    ' DBNull.
                    If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos") <> "" Then
                        ruta_archivo = RWCONTROL("almacenamiento_archivos")
                    End If

                    ' The path is built with forward slashes and then converted to backslashes for
                    ' the local file system. Example: storage C:\datos, IDEMPRESAACTIVA 4 and id
                    ' 17 give C:\datos\archivo\emp_4\<ejercicio>\gastos\factura_17.pdf.
                    Dim archivoFuente As String = CStr(ruta_archivo & "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/" & "gastos/factura_" & iddoc & ".pdf").Replace("/", "\")
                    ' The copy's name carries registro, so distinct values give distinct files;
                    ' with the 0-based regi from bienes, the first good becomes fact_bien_0.pdf.
                    Dim archivoTemporal As String = CStr(ruta & "\" & "fact_bien_" & (registro) & ".pdf")

                    ' A missing source returns False without an exception; errors raised by
                    ' FileCopy itself are not caught here and reach the caller.
                    If System.IO.File.Exists(archivoFuente) = True Then
                        FileCopy(archivoFuente, archivoTemporal)
                        resultado = True
                    Else
                        resultado = False
                    End If

                Case PERMISO_CONEXION_REMOTA

                    ' ======================================================
                    '   OPCIÓN 1 - CONEXION TIPO WEBSERVICE REMOTA
                    ' ======================================================

                    Dim iddoc As Integer = CInt(rwRecibida("id"))

                    ' This is the same relative path as the local case, kept with forward slashes
                    ' because it is appended to a URL.
                    Dim rutaFichero = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/" & "gastos/factura_" & iddoc & ".pdf"

                    ' The webservice value is used as the URL prefix exactly as stored, so it must
                    ' carry the scheme and host without a trailing slash, or the joined URL gets a
                    ' double slash.
                    Dim archivo As String = RWCONTROL("webservice") & rutaFichero
                    Dim descargador As New Net.WebClient
                    ' Any download failure, such as a file missing on the server or a network
                    ' error, becomes False; Finally disposes the WebClient on both paths.
                    Try
                        descargador.DownloadFile(archivo, ruta & "\" & "fact_bien_" & (registro) & ".pdf")
                        resultado = True
                    Catch ex As Exception
                        resultado = False
                    Finally
                        descargador.Dispose()
                    End Try

            End Select
        End If

        Return resultado
    End Function

    ''' <summary>
    ''' Draws the two-row column heading starting one row below fila and returns the heading's first
    ''' row. Grouped headings (A:B, C:E, G:H, N:Q, S:T, W:Y, AA:AD, AE:AG, AH:AI, AJ:AL) take the
    ''' top row, with one sub-heading per column beneath. Single headings are merged down over both
    ''' rows. The function also sets column widths, overriding the default that bienes applied.
    ''' </summary>
    Private Function cabezeraTabla(exHoja As Excel.Worksheet, fila As Integer) As Integer

        ' Advancing first leaves the row passed in (6 from bienes) blank between the company
        ' header and the table.
        fila += 1

        Dim primeraFila As Integer = fila

        ' With fila 7, this merges A7:B7 into one title cell above the Ejercicio and Periodo
        ' sub-headings in row 8.
        With exHoja.Range("A" & fila & ":" & "B" & fila)
            .Merge(True)
            .Value = "Autoliquidación"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With


        ' Sub-headings go in fila + 1, one cell per column, under the group title drawn in fila.
        With exHoja.Range("A" & (fila + 1))
            .Merge(True)
            .Value = "Ejercicio"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("B" & (fila + 1))
            .Merge(True)
            .Value = "Periodo"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("C" & fila & ":" & "E" & fila)
            .Merge(True)
            .Value = "Actividad"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With


        With exHoja.Range("C" & (fila + 1))
            .Merge(True)
            .Value = "Código"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("D" & (fila + 1))
            .Merge(True)
            .Value = "Tipo"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("E" & (fila + 1))
            .Merge(True)
            .Value = "Grupo o Epígrafe del IAE"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' Single headings merge one column over both rows. The text is set on Cells(1), the
        ' top-left cell, which is the one a merged area displays. WrapText and vertical centring
        ' let the long label fit a narrow column such as F, which is 7 wide.
        With exHoja.Range("F" & fila & ":" & "F" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Tipo de Bien"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' Descripción del Bien spans G and H in the top row only, with Identificador and Literal
        ' underneath; bienes writes the description into H.
        With exHoja.Range("G" & fila & ":" & "H" & fila)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Descripción del Bien"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("G" & (fila + 1))
            .Merge(True)
            .Value = "Identificador"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("H" & (fila + 1))
            .Merge(True)
            .Value = "Literal"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("I" & fila & ":" & "I" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Fecha Inicio Utilización"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("J" & fila & ":" & "J" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Valor de Adquisición"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("K" & fila & ":" & "K" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Valor de Amortizable"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("L" & fila & ":" & "L" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Método de amortización"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("M" & fila & ":" & "M" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Porcentaje de Amortización"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' Amortización spans N to Q in the top row. bienes writes none of its four sub-columns, so
        ' they stay empty in the data rows.
        With exHoja.Range("N" & fila & ":" & "Q" & fila)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Amortización"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("N" & (fila + 1))
            .Merge(True)
            .Value = "Acumulada al Inicio"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("O" & (fila + 1))
            .Merge(True)
            .Value = "Cuota Resultante"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("P" & (fila + 1))
            .Merge(True)
            .Value = "Acumulada al final"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("Q" & (fila + 1))
            .Merge(True)
            .Value = "Pendiente"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("R" & fila & ":" & "R" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Fecha Expedición"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' The issuer's invoice identification spans S and T; bienes fills only S, with the
        ' documento field.
        With exHoja.Range("S" & fila & ":" & "T" & fila)
            .Merge(True)
            .Value = "Identificación de la Factura del expedidor"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("S" & (fila + 1))
            .Merge(True)
            .Value = "(Serie-Número)"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("T" & (fila + 1))
            .Merge(True)
            .Value = "Número-Final"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("U" & fila & ":" & "U" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Número Recepción"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("V" & fila & ":" & "V" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Número Recepción Final"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' NIF Expedidor spans W to Y; bienes writes only the Identificación column, Y.
        With exHoja.Range("W" & fila & ":" & "Y" & fila)
            .Merge(True)
            .Value = "NIF Expedidor"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("W" & (fila + 1))
            .Merge(True)
            .Value = "Tipo"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("X" & (fila + 1))
            .Merge(True)
            .Value = "Código País"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("Y" & (fila + 1))
            .Merge(True)
            .Value = "Identificación"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("Z" & fila & ":" & "Z" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Nombre Expedidor"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' Año de inicio Utilización spans AA to AD. bienes fills AA with the base, AB with iva,
        ' and both AC and AD with imre, each only when it is nonzero.
        With exHoja.Range("AA" & fila & ":" & "AD" & fila)
            .Merge(True)
            .Value = "Año de inicio Utilización"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AA" & (fila + 1))
            .Merge(True)
            .Value = "Base Imponible"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AB" & (fila + 1))
            .Merge(True)
            .Value = "Tipo de IVA"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AC" & (fila + 1))
            .Merge(True)
            .Value = "Prorrata Definitiva"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AD" & (fila + 1))
            .Merge(True)
            .Value = "Cuota Deducible"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' The groups from AE to AN get headings only; no data row writes into them, but bienes
        ' still outlines their cells.
        With exHoja.Range("AE" & fila & ":" & "AG" & fila)
            .Merge(True)
            .Value = "Regularización Anual"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AE" & (fila + 1))
            .Merge(True)
            .Value = "Prorrata Definitiva"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AF" & (fila + 1))
            .Merge(True)
            .Value = "Cuota Deducible"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AG" & (fila + 1))
            .Merge(True)
            .Value = "Cuota a Regularizar"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AH" & fila & ":AI" & fila)
            .Merge(True)
            .Value = "Baja de Bien"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AH" & (fila + 1))
            .Merge(True)
            .Value = "Fecha"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AI" & (fila + 1))
            .Merge(True)
            .Value = "Causa"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AJ" & fila & ":" & "AL" & fila)
            .Merge(True)
            .Value = "Identificación de la Factura de Transmisión del Bien"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AJ" & (fila + 1))
            .Merge(True)
            .Value = "Serie"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AK" & (fila + 1))
            .Merge(True)
            .Value = "Número"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AL" & (fila + 1))
            .Merge(True)
            .Value = "Número-Final"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                                       Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AM" & fila & ":" & "AM" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Registro Acuerto Facturación"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AN" & fila & ":" & "AN" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Referencia Externa"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
            .VerticalAlignment = Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin,
                               Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' Setting ColumnWidth on one cell changes the whole column. Columns not listed here (E, K,
        ' N to P, and AA onward) keep the width of 17 set in bienes.
        exHoja.Range("A" & fila).ColumnWidth = 7
        exHoja.Range("B" & fila).ColumnWidth = 7
        exHoja.Range("C" & fila).ColumnWidth = 7
        exHoja.Range("D" & fila).ColumnWidth = 7
        exHoja.Range("F" & fila).ColumnWidth = 7
        exHoja.Range("G" & fila).ColumnWidth = 9
        ' H, which receives the description, and Z, which receives the supplier name, get the
        ' widest setting.
        exHoja.Range("H" & fila).ColumnWidth = 33
        exHoja.Range("I" & fila).ColumnWidth = 12
        exHoja.Range("J" & fila).ColumnWidth = 12
        exHoja.Range("L" & fila).ColumnWidth = 9
        exHoja.Range("M" & fila).ColumnWidth = 9
        exHoja.Range("Q" & fila).ColumnWidth = 7
        exHoja.Range("R" & fila).ColumnWidth = 11
        exHoja.Range("S" & fila).ColumnWidth = 11
        exHoja.Range("T" & fila).ColumnWidth = 11
        exHoja.Range("U" & fila).ColumnWidth = 11
        exHoja.Range("V" & fila).ColumnWidth = 11
        exHoja.Range("W" & fila).ColumnWidth = 11
        exHoja.Range("X" & fila).ColumnWidth = 11
        exHoja.Range("Y" & fila).ColumnWidth = 11
        exHoja.Range("Z" & fila).ColumnWidth = 33

        ' Returns the first heading row, not the last, which is why bienes adds 2 rather than 1 to
        ' reach the data.
        Return fila
    End Function
End Module
