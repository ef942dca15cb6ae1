' Builds the register sheet of issued invoices and income in an Excel workbook and can also
' collect a PDF for each invoice. expedidasImgresos adds a sheet, writes a five-row identification
' block from the global company row, and calls cabezeraTabla to draw a two-row column header. It
' then writes one bordered row per DataTable row, using tipoFactura, personaFisica and
' conceptoIngreso to fill the code columns. When soporte is True, each row is passed to
' descargarFacturaEmitida, which copies, downloads or generates a PDF named after the row index
' into ruta. Each failure adds a line to erroresRequerimiento, and agruparPdf runs once after the
' loop. Data placement depends on cabezeraTabla returning its last header row, because invoices
' start on the row after it.
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel


''' <summary>
''' The routines here read the globals RWEMPRESA, RWCONTROL and IDEMPRESAACTIVA and the
''' connection-permission flags instead of receiving them as arguments, so those globals must be
''' loaded before any of these routines run.
''' </summary>
Module modRequerimientoAeatEmitidas


    ''' <summary>
    ''' Fills a new sheet from tbEmitidas, which needs the columns importe, iva, re, ret, fecha,
    ''' epigrafe, cif, documento, sujeto and tipoOperacion, plus subcuenta for natural-person
    ''' companies and pdf, id and idorigen when soporte is True. An empty table still produces the
    ''' identification block and the header, and with soporte set it still calls agruparPdf. The
    ''' exHoja argument is only a local slot: it is overwritten with the new sheet, and the caller's
    ''' variable does not change.
    ''' </summary>
    Friend Sub expedidasImgresos(exLibro As Microsoft.Office.Interop.Excel.Workbook, exHoja As Microsoft.Office.Interop.Excel.Worksheet, ejercicio As Integer,
                                 tbEmitidas As DataTable, ruta As String, erroresRequerimiento As List(Of String), soporte As Boolean)

        ' Before is left as Missing and After is the current last sheet, so the new sheet is
        ' appended at the end. Excel rejects a second sheet with the same name, so calling this
        ' twice on one workbook fails at the rename below.
        exHoja = DirectCast(exLibro.Worksheets.Add(System.Reflection.Missing.Value, exLibro.Worksheets(exLibro.Worksheets.Count)), Worksheet)
        exHoja.Name = "EXPEDIDAS_INGRESOS"

        ' Font and width are applied to the whole sheet first. cabezeraTabla later narrows columns
        ' A to Z, so the width of 17 survives only from AA onward.
        exHoja.Cells.Font.Name = "Calibri"
        exHoja.Cells.Font.Size = 9
        exHoja.Cells.ColumnWidth = 17

        Dim filaInicialColumnas As Integer
        Dim fila As Integer

        ' Rows 1 to 5 hold the identification block. fila is advanced after each line, so it is 6
        ' when the header is drawn.
        fila = 1

        ' -- escribir cabecera identificativa
        With exHoja.Range("J" & fila & ":Z" & fila)
            ' Merge(True) merges across each row of the range; on this single row it yields one
            ' J:Z cell holding the centred title.
            .Merge(True)
            .Value = "LIBRO REGISTRO FACTURAS EXPEDIDAS Y LIBRO REGISTRO DE VENTAS E INGRESOS"
            .Font.Bold = True
            .Font.Size = 12
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
        End With
        fila = fila + 1

        With exHoja.Range("I" & fila)
            .Value = "Ejercicio:" & ejercicio
        End With
        fila = fila + 1

        With exHoja.Range("I" & fila)
            ' The NIF comes from the global company row, not from tbEmitidas. personaFisica is
            ' later evaluated on this same value for every data row, so every row gets the same
            ' result.
            .Value = "NIF:" & RWEMPRESA("cif")
        End With
        fila = fila + 1

        With exHoja.Range("I" & fila)
            .Value = "E"
        End With
        fila = fila + 1

        ' Builds "surnames, name". With apellido1 X, apellido2 Y and nombre Z it gives "X Y, Z".
        ' When both surnames are empty, the trimmed text is empty, no comma is added and only Z
        ' remains. With a single surname, Trim removes the leftover space.
        Dim nombreCompleto As String = (RWEMPRESA("apellido1") & " " & RWEMPRESA("apellido2")).ToString.Trim
        If nombreCompleto <> "" Then
            nombreCompleto = nombreCompleto & ", "
        End If
        nombreCompleto = nombreCompleto & RWEMPRESA("nombre")

        With exHoja.Range("I" & fila)
            .Value = "NOMBRE O RAZÓN SOCIAL:" & nombreCompleto
        End With
        fila = fila + 1

        ' ---- escribir cabecera tabla
        filaInicialColumnas = fila
        ' fila is 6 here. cabezeraTabla moves one row down before drawing, so the header occupies
        ' rows 7 and 8 and row 6 stays empty. The returned 8 plus one puts the first invoice on
        ' row 9.
        fila = cabezeraTabla(exHoja, filaInicialColumnas)
        ' ----
        fila = fila + 1

        Dim registro As Integer
        Dim importe As Double
        Dim iva As Double
        Dim ivaCuota As Double
        Dim re As Double
        Dim reCuota As Double
        Dim ret As Double
        Dim retCuota As Double
        Dim total As Double

        ' Writes one sheet row per DataTable row, in table order. registro is also the PDF file
        ' suffix, so reordering or filtering the table changes which file number belongs to which
        ' invoice.
        For registro = 0 To tbEmitidas.Rows.Count - 1
            ' The sign of importe is flipped as it is read, so a stored -100 becomes a base of
            ' 100. iva is used as stored, while re and ret are negated the same way as importe.
            importe = -tbEmitidas.Rows(registro).Item("importe")

            iva = tbEmitidas.Rows(registro).Item("iva")
            ' Each quota is the base times the rate read as a percentage, so a rate of 21 means 21
            ' percent of the base.
            ivaCuota = importe * (iva / 100)

            re = -tbEmitidas.Rows(registro).Item("re")
            reCuota = importe * (re / 100)

            ret = -tbEmitidas.Rows(registro).Item("ret")
            ' The outer minus makes the withholding quota negative for a positive base and rate,
            ' so the withholding is deducted when the total is summed.
            retCuota = -(importe * (ret / 100))

            ' Worked example: stored importe -100, iva 21, re -5.2 and ret -15 give a base of 100,
            ' ivaCuota 21, reCuota 5.2 and retCuota -15. The total is 100 + 21 + 5.2 - 15 = 111.2.
            total = importe + ivaCuota + reCuota + retCuota

            ' ---------------- volucamos datos
            '(A)
            With exHoja.Range("A" & fila)
                .Value = ejercicio ' ejercicio
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With

            '(B) periodo de devengo
            With exHoja.Range("B" & fila)
                ' Column B takes periodo of the invoice date. Columns C and D hold the fixed book
                ' type A and book key 03 on every row.
                .Value = periodo(tbEmitidas.Rows(registro).Item("fecha"))
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With
            '(C-Tipo de libro)
            With exHoja.Range("C" & fila)
                .Value = "A"
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With
            '(D-clave de libro)
            With exHoja.Range("D" & fila)
                ' NumberFormat is set to text before the value, so Excel keeps "03" with its
                ' leading zero instead of storing the number 3. Columns I, R and S follow the same
                ' order.
                .NumberFormat = "@"
                .Value = "03"
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With

            '(E. Grupo o Epígrafe del IAE)
            With exHoja.Range("E" & fila)
                .Value = tbEmitidas.Rows(registro).Item("epigrafe")
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With
            '(F-Tipo de Factura)
            With exHoja.Range("F" & fila)
                ' tipoFactura yields F1 when the row has a non-empty cif and F2 otherwise. A cif
                ' of "0T" still counts as present here, although column P shows it blank.
                .Value = tipoFactura(tbEmitidas.Rows(registro)) ' tipo de factura, aplicado al cif. Si hay cif es F1, si no hay cif se trata de F2
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With

            '(G-Concepto de Ingreso)
            If personaFisica(RWEMPRESA("cif")) Then
                ' Columns G and H are written only when personaFisica classifies the company NIF
                ' as a natural person. For other companies both stay empty on every row, and
                ' subcuenta is never read.
                With exHoja.Range("G" & fila)
                    .Value = conceptoIngreso(tbEmitidas.Rows(registro)) '' obtenerlo por su subcuenta
                    .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                End With
                '(H-ingresos   computables)
                If importe <> 0 Then
                    ' H repeats the base that is also written to V. Like every amount on this row,
                    ' it is left blank when it is zero.
                    With exHoja.Range("H" & fila)
                        .Value = importe
                        .NumberFormat = "###0.00"
                    End With
                End If
            End If

            '(I-fecha de expedicion)
            With exHoja.Range("I" & fila)
                ' The date is stored as text in the machine's short date format, so Excel shows
                ' that exact string and does not re-parse it. A DBNull fecha makes the CType
                ' conversion throw.
                .NumberFormat = "@"
                .Value = CType(tbEmitidas.Rows(registro).Item("fecha"), Date).ToShortDateString
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With

            '(L. Número factura
            With exHoja.Range("L" & fila)
                .Value = tbEmitidas.Rows(registro).Item("documento")
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With

            '(P. NIF del destinatario)
            Dim cif As String = ""
            ' Column P is left blank for a null cif and for the literal "0T"; any other value is
            ' copied unchanged.
            If Not IsDBNull(tbEmitidas.Rows(registro).Item("cif")) Then
                If tbEmitidas.Rows(registro).Item("cif") <> "0T" Then
                    cif = tbEmitidas.Rows(registro).Item("cif")
                End If
            End If
            With exHoja.Range("P" & fila)
                .Value = cif
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With

            '(Q. Nombre o razon social)
            With exHoja.Range("Q" & fila)
                .Value = tbEmitidas.Rows(registro).Item("sujeto")
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With

            '(R.Clave de Operación)
            With exHoja.Range("R" & fila)
                ' Text format keeps the operation key exactly as it is stored in tipoOperacion,
                ' including any leading zeros.
                .NumberFormat = "@"
                .Value = tbEmitidas.Rows(registro).Item("tipoOperacion") ' tipo de operacion
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With
            ' en esta posicion debe estar el S1 incluido en el iva '(S. Calificación de la operación)
            If tbEmitidas.Rows(registro).Item("tipoOperacion") = "S2" Then
                'esta coluumna solo se rellena para ventas a no residentes: clave de operacion S2
                With exHoja.Range("S" & fila)
                    ' Column S is written only when the key is exactly "S2", and then it repeats
                    ' that same key. For every other key, S stays blank.
                    .NumberFormat = "@"
                    .Value = tbEmitidas.Rows(registro).Item("tipoOperacion") 'exenta o no sujeta o sujeta pero sin sufrir inversión y afectando a los ámbitos del IVA (facturación) 
                    .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                End With
            End If
            ' '(T. Operación Exenta, el ñ015)
            '' (U-total factura)  
            If total <> 0 Then
                ' Total, base, rates and quotas from U to AF are each written only when non-zero,
                ' so a zero rate leaves its cell empty instead of showing 0.00. The format gives
                ' at least one integer digit and two decimals, so 111.2 shows as 111.20.
                With exHoja.Range("U" & fila)
                    .Value = total
                    .NumberFormat = "###0.00"
                End With
            End If

            ' base imponible
            If importe <> 0 Then
                With exHoja.Range("V" & fila)
                    .Value = importe
                    .NumberFormat = "###0.00"
                End With
            End If
            ' tipo iva
            If iva <> 0 Then
                With exHoja.Range("W" & fila)
                    .Value = iva
                    .NumberFormat = "###0.00"
                End With
            End If

            ' cuota iva
            If ivaCuota <> 0 Then
                With exHoja.Range("X" & fila)
                    .Value = ivaCuota
                    .NumberFormat = "###0.00"
                End With
            End If

            ' tipo de recargo equivalente
            If re <> 0 Then
                With exHoja.Range("Y" & fila)
                    .Value = re
                    .NumberFormat = "###0.00"
                End With
            End If

            ' cuota de recargo equivalente
            If reCuota <> 0 Then
                With exHoja.Range("Z" & fila)
                    .Value = reCuota
                    .NumberFormat = "###0.00"
                End With
            End If

            ' tipo de retencion
            If ret <> 0 Then
                ' Withholding goes to AE and AF, skipping AA to AD; the header reserves those
                ' columns for collection data, which this loop never fills.
                With exHoja.Range("AE" & fila)
                    .Value = ret
                    .NumberFormat = "###0.00"
                End With
            End If

            ' cuota de retencion
            If retCuota <> 0 Then
                With exHoja.Range("AF" & fila)
                    .Value = retCuota
                    .NumberFormat = "###0.00"
                End With
            End If

            ' bordear las celda de contenido de la fila
            With exHoja.Range("A" & fila & ":AJ" & fila)
                ' Calling BorderAround on each cell, instead of on the whole A:AJ range, also
                ' draws the inner vertical lines, so every cell is boxed even when blank. This is
                ' one COM call per cell, 36 per row.
                For Each celda As Microsoft.Office.Interop.Excel.Range In .Cells
                    celda.BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                   Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                   Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
                Next
            End With

            ' ---- descargar facturas pdf en el mismo equipo
            ' la funcion devuelve true en caso de exito
            If soporte AndAlso Not descargarFacturaEmitida(tbEmitidas.Rows(registro), RWEMPRESA, ruta, registro, ejercicio) Then
                ' AndAlso skips the PDF step entirely when soporte is False. A False result is
                ' reported with the invoice date, number and recipient, and the sheet row is still
                ' kept, so an invoice can appear both in the sheet and in the error list.
                erroresRequerimiento.Add("Falta fact. emitida: " & CType(tbEmitidas.Rows(registro).Item("fecha"), Date).ToShortDateString & " Num." & tbEmitidas.Rows(registro).Item("documento") & " de " & tbEmitidas.Rows(registro).Item("sujeto"))
            End If
            ' ----

            fila = fila + 1
        Next

        ' - agrupar los documentos pdf en 1
        If soporte Then
            ' Runs once, after all rows are written. It receives the folder, the fact_emitida
            ' prefix used by descargarFacturaEmitida for its fact_emitida_<row>.pdf files, and the
            ' output name facts_emitidas.pdf.
            agruparPdf(ruta, "fact_emitida", "facts_emitidas.pdf")
        End If
    End Sub

    ''' <summary>
    ''' Places the PDF of one issued invoice in ruta as fact_emitida_&lt;registro&gt;.pdf, where
    ''' registro is the zero-based table row index (row 0 gives fact_emitida_0.pdf), so names do not
    ''' repeat within one run. The source depends on the row flags: a stored file copied from disk,
    ''' the same relative path fetched from the web service, or a PDF generated from the originating
    ''' record. It returns False when the stored file is missing, the download throws, neither
    ''' permission is set, or idorigen is 0.
    ''' </summary>
    Friend Function descargarFacturaEmitida(rwEmitida As DataRow, rwEmpresa As DataRow, ruta As String, registro As Integer, ejercicio As Integer)
        Dim descargada As Boolean = False

        ' si la factura tiene pdf del mismo ejercicio ha podido descargarse de la página de la aeat o enlazar en un archivo en el directorio de almacenamiento.
        If rwEmitida("pdf") Then
            If PERMISO_CONEXION_LOCAL Then
                ' si el archivo pdf de la factura existe en un directorio de red al que se pueda acceder, obtenerlo.
                Dim idFactura As Integer = rwEmitida("id")

                'obtener el directorio de la aplcación (bin/Debug), esta es la carpeta por defecto donde se desea almacenr
                Dim directorioApp As String = My.Application.Info.DirectoryPath

                ' si la clave 'almacenamiento_archivos se ha informado obtener el directorio de almacenamiento'
                If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) AndAlso RWCONTROL("almacenamiento_archivos") <> "" Then
                    ' A non-empty almacenamiento_archivos in the global control row replaces the
                    ' application folder as the storage root. It is read from RWCONTROL, not from
                    ' the rwEmpresa argument.
                    directorioApp = RWCONTROL("almacenamiento_archivos")
                End If
                ' Worked example: root C:/datos, active company 3, ejercicio 2014 and id 57 give
                ' C:\datos\archivo\emp_3\2014\ingresos\factura_57.pdf. Replace turns every forward
                ' slash into a backslash, including any slash inside the configured root.
                Dim rutaPdfServidor As String = (directorioApp & "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/ingresos/factura_" & idFactura & ".pdf").Replace("/", "\")
                Dim rutaPdfLocal As String = ruta & "\fact_emitida_" & registro & ".pdf"
                ' Checking for the file first turns a missing stored file into a plain False
                ' result instead of an exception. Errors raised by the copy itself are not caught
                ' here.
                If System.IO.File.Exists(rutaPdfServidor) Then
                    FileCopy(rutaPdfServidor, rutaPdfLocal)
                    descargada = True
                Else
                    descargada = False
                End If
            ElseIf PERMISO_CONEXION_REMOTA Then
                ' si no hay conexión local uso el webservice
                Dim idFactura As Integer = rwEmitida("id")
                ' The web path is the same relative path as in the local case, with its forward
                ' slashes kept. It is appended directly to the webservice setting, so a trailing
                ' slash in that setting yields a double slash in the URL.
                Dim parametros As String = "/archivo/emp_" & IDEMPRESAACTIVA & "/" & ejercicio & "/ingresos/factura_" & idFactura & ".pdf"
                Dim webService As String = RWCONTROL("webservice") & parametros
                Dim client As New WebClient
                Try
                    ' Any exception from the download, such as an HTTP error status or a network
                    ' failure, becomes a False result.
                    client.DownloadFile(webService, ruta & "\fact_emitida_" & registro & ".pdf")
                    descargada = True
                Catch ex As Exception
                    ' Archivo no encontrado en el servidor
                    descargada = False
                Finally
                    ' Finally disposes the client after both a successful and a failed download.
                    client.Dispose()
                End Try
            End If
        Else
            ' si la factura es generada desde el propio programa crear el pdf
            If rwEmitida("idorigen") <> 0 Then
                ' comprobar proceso 1 o proceso 2 de facturacion
                Dim modIngFacturaExt As Boolean = rwEmpresa("modIngFacturaExt")
                Dim idOrigen As Integer = rwEmitida("idorigen")
                Dim archivo As String = "fact_emitida_" & registro
                ' The company flag modIngFacturaExt chooses which of the two invoicing processes
                ' renders the PDF. Both are called in save mode with the target path. True is set
                ' once the call returns; an exception from the generator propagates to the caller
                ' instead of becoming False.
                If modIngFacturaExt Then

                    modIngresos.pdfFacturaExt(idOrigen, ruta & "\fact_emitida_" & registro & ".pdf", "Guardar")
                    descargada = True
                Else
                    modIngresos.facturaPdf(idOrigen, ruta & "\fact_emitida_" & registro & ".pdf", "Guardar", False, rwEmpresa)
                    descargada = True
                End If
            End If
        End If
        ' Invoices with pdf False and idorigen 0 fall through with False, which the caller reports
        ' as a missing invoice.
        Return descargada
    End Function

    Private Function personaFisica(cif As String) As Boolean
        ' Returns True only for the exact text "Persona fisica" from TipoCif. Any other
        ' classification, including an unrecognised one, counts as not a natural person.
        If TipoCif(cif) = "Persona fisica" Then
            Return True
        End If
        Return False
    End Function

    ' sacar segun subcuenta ( 70 o 75)
    Private Function conceptoIngreso(rwEmitida As DataRow) As String
        ' Maps on the first two characters of subcuenta: a 70 prefix gives I01, a 75 prefix gives
        ' I07, and any other prefix keeps the I01 default. A subcuenta shorter than two characters
        ' makes Substring throw.
        Dim concepto As String = "I01"
        Select Case rwEmitida("subcuenta").ToString.Substring(0, 2)
            Case "70"
                concepto = "I01"
            Case "75"
                concepto = "I07"
        End Select

        Return concepto
    End Function

    ' sino tiene cif debe estar a nullo o ""
    Private Function tipoFactura(rwEmitida As DataRow) As String
        ' F1 needs a cif that is neither null nor empty; null or empty gives F2. There is no
        ' trimming, so a cif made only of spaces counts as present.
        If Not IsDBNull(rwEmitida("cif")) AndAlso rwEmitida("cif").ToString <> "" Then
            Return "F1"

        End If
        Return "F2"
    End Function

    '(A-Ejercicio)  2014
    '(B- Periodo)  08
    '(C Tipo de Libro A)
    '(D- tipo de libro   03)
    '(E-grupo o epígrafe IAE)
    '(F-tipo de factura)
    '(G-Concepto de Ingreso)
    '(H-S/ iva-ingresos computables)	
    '(I-fecha de expedicion)	
    '(J N/A)	
    '(K.Serie)
    '(L. Número factura)	
    '(M.Número de factura final)	
    '(N-Tipo)	
    '(O-Codigo País) (Debe rellenar la columna N si deja la columna P vacia). España ES
    '(P. NIF del destinatario)	
    '(Q. Nombre o razon social)	
    '(R.Clave de Operación)	
    '(S. Calificación de la operación)	
    '(T. Operación Exenta, el ñ015)	
    '(U-total factura)  
    '(V-Base imponible)	
    '(W-Iva)	
    '(X-SI O VACIO) (Cuota IVA repercutida)	
    '(Y-Iva)	
    '(Z-si o vacio)	(Tipo de recargo equivalente)	
    '(AE-SI O VACIO) (Tipo de la retención del IRPF o

    '(AF-SI O VACIO)Importe Retenido del IRPF)
    '(AG-Registro de factura de sustituidas) vacio
    '(AH-Inmueble)
    '(AI-Referencia Catastral) (VACIO)
    '(AJ-Referencia externa) (Es indiferente)

    Private Function cabezeraTabla(exHoja As Worksheet, fila As Integer) As Integer
        ' Starts one row below the row it is given. The header is two rows deep: grouped titles
        ' are merged across the first row with sub-labels on the second, while single-column
        ' titles are merged down over both rows. The second row is returned, so the caller can
        ' start data right after it.
        fila = fila + 1
        ' bloque
        With exHoja.Range("A" & fila & ":B" & fila)
            .Merge(True)
            .Value = "Autoliquidación"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' bloque
        With exHoja.Range("C" & fila & ":E" & fila)
            .Merge(True)
            .Value = "Actividad"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' ------ factura
        With exHoja.Range("F" & fila & ":F" & fila + 1)
            ' For a vertical merge, the text goes into Cells(1), the top-left cell that Excel
            ' keeps after merging. VerticalAlignment centres it across both rows, and WrapText
            ' lets long titles break inside the narrow column.
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Tipo de Factura"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("G" & fila & ":G" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Concepto de Ingreso"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("H" & fila & ":H" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Ingreso Computable"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("I" & fila & ":I" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Fecha Expedición"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' Fecha Operación heads column J, which the data loop never fills. The same is true for K,
        ' M, N, O, T, AA to AD and AG to AJ.
        With exHoja.Range("J" & fila & ":J" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Fecha Operación"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' factura
        With exHoja.Range("K" & fila & ":M" & fila)
            ' Grouped titles span their sub-columns: K:M for invoice identification, N:P for the
            ' recipient NIF, AA:AD for collection and AH:AI for the property. Each group gets its
            ' sub-labels on the next row.
            .Merge(True)
            .Value = "Identificación de la Factura"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' cif
        With exHoja.Range("N" & fila & ":P" & fila)
            .Merge(True)
            .Value = "NIF Destinatario"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' nombre
        With exHoja.Range("Q" & fila & ":Q" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Nombre Destinatario"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With


        With exHoja.Range("R" & fila & ":R" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Clave de Operación"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("S" & fila & ":S" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Calificación de la Operación"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("T" & fila & ":T" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Operación Exenta"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("U" & fila & ":U" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Total Factura"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("V" & fila & ":V" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Base Imponible"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("W" & fila & ":W" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Tipo de IVA"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("X" & fila & ":X" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Cuota IVA Repercutida"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("Y" & fila & ":Y" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Tipo de Recargo Eq."
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("Z" & fila & ":Z" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Cuota Recargo Eq."
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' cobro
        With exHoja.Range("AA" & fila & ":AD" & fila)
            .Merge(True)
            .Value = "Cobro (Operación Criterio de Caja de IVA y/o artículo 7.2.1º de Reglamento del IRPF)"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AE" & fila & ":AE" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Tipo Retención del IRPF"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AF" & fila & ":AF" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Importe Retenido del IRPF"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With


        With exHoja.Range("AG" & fila & ":AG" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Registro Acuerdo Facturación"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AH" & fila & ":AI" & fila)
            .Merge(True)
            .Value = "Inmueble"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AJ" & fila & ":AJ" & fila + 1)
            .Merge()
            .Font.Bold = True
            .Cells(1).Value = "Referencia Externa"
            .Cells(1).Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .VerticalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .WrapText = True
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        ' Moves to the second header row, which holds the sub-labels and sets the column widths.
        fila = fila + 1

        With exHoja.Range("A" & fila)
            .Value = "Ejercicio"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            ' ColumnWidth on a single cell changes the whole column, replacing the sheet-wide 17
            ' set by the caller. From AA onward, no width is set, so those columns keep 17.
            .ColumnWidth = 7
        End With
        With exHoja.Range("B" & fila)
            .Value = "Periodo"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            .ColumnWidth = 7
        End With
        With exHoja.Range("C" & fila)
            .Value = "Código"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            .ColumnWidth = 8
        End With
        With exHoja.Range("D" & fila)
            .Value = "Tipo"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            .ColumnWidth = 8
        End With
        With exHoja.Range("E" & fila)
            .Value = "Grupo o Epígrafe del IAE"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            .ColumnWidth = 11
        End With

        ' Columns F to J have their titles in the cells merged over both header rows, so only
        ' their widths are set here.
        exHoja.Range("F" & fila).ColumnWidth = 7
        exHoja.Range("G" & fila).ColumnWidth = 9
        exHoja.Range("H" & fila).ColumnWidth = 10
        exHoja.Range("I" & fila).ColumnWidth = 12
        exHoja.Range("J" & fila).ColumnWidth = 12


        ' facutar
        With exHoja.Range("K" & fila)
            .Value = "Serie"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            .ColumnWidth = 9
        End With
        With exHoja.Range("L" & fila)
            .Value = "Número"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            .ColumnWidth = 12
        End With
        With exHoja.Range("M" & fila)
            .Value = "Número-Final"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            .ColumnWidth = 11
        End With

        With exHoja.Range("N" & fila)
            .Value = "Tipo"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            .ColumnWidth = 9
        End With
        With exHoja.Range("O" & fila)
            .Value = "Código País"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            .ColumnWidth = 10
        End With
        With exHoja.Range("P" & fila)
            .Value = "Identificación"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
            .ColumnWidth = 11
        End With
        ' Q gets the widest column, for recipient names, and R to Z share a width of 11.
        exHoja.Range("Q" & fila).ColumnWidth = 33

        exHoja.Range("R" & fila).ColumnWidth = 11
        exHoja.Range("S" & fila).ColumnWidth = 11
        exHoja.Range("T" & fila).ColumnWidth = 11
        exHoja.Range("U" & fila).ColumnWidth = 11
        exHoja.Range("V" & fila).ColumnWidth = 11
        exHoja.Range("W" & fila).ColumnWidth = 11
        exHoja.Range("X" & fila).ColumnWidth = 11
        exHoja.Range("Y" & fila).ColumnWidth = 11
        exHoja.Range("Z" & fila).ColumnWidth = 11


        With exHoja.Range("AA" & fila)
            .Value = "Fecha"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AB" & fila)
            .Value = "Importe"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AC" & fila)
            .Value = "Medio Utilizado"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        With exHoja.Range("AD" & fila)
            .Value = "Identificación Medio Utilizado"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' AH and AI get sub-labels under the Inmueble group. AE, AF, AG and AJ need none, because
        ' their titles are merged down over both rows.
        With exHoja.Range("AH" & fila)
            .Value = "Situación"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With

        With exHoja.Range("AI" & fila)
            .Value = "Referencia Catastral"
            .Font.Bold = True
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            .BorderAround(Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous,
                                 Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin,
                                 Microsoft.Office.Interop.Excel.XlColorIndex.xlColorIndexAutomatic)
        End With
        ' Returns the second header row; when the caller passes 6, this is 8.
        Return fila
    End Function

End Module
