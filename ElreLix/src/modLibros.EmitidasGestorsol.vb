' Writes issued-invoice lines from a table into a hidden Excel workbook and saves it in a new
' timestamped folder under the company's archive directory. Each spreadsheet row is one invoice.
' Consecutive table rows with the same invoice number are folded into that row, filling up to
' three VAT slots. The first row of each invoice also supplies the customer data and fixed default
' values for every other column. Excel is driven through COM interop and is closed and released in
' a Finally block even if writing a row throws. After a successful save, two further routines
' write into the same folder and Explorer is opened on it.
Imports System.IO
Imports iText.Kernel.Pdf
Imports iText.Kernel.Pdf.Canvas
Imports Newtonsoft.Json
Imports System.Linq
Imports System.Runtime.InteropServices
Imports Renci.SshNet

Partial Module modLibros

    ''' <summary>
    ''' Reads these columns from tabla: tipo, tipore, numero, fecha, sucentaCliente, cliente,
    ''' domicilio, poblacion, cp, provincia, cif, telefono, base, tipoiva, cuotaiva, cuotare,
    ''' tiporet, coutaret and total. The rows must be ordered so that all lines of one invoice are
    ''' adjacent. The year of fechaDesde selects the archive subfolder, and frmProgreso is advanced
    ''' once per table row.
    ''' </summary>
    Friend Sub ExportarFacturasEmitidasExcelGestorsol(tabla As DataTable, fechaDesde As String, fechaHasta As String, actividad As String, totalBase As Double, totaliva As Double, totalRe As Double, totalRet As Double, totalTotal As Double, frmProgreso As frmProgreso)
        ' The default base folder is the application's own directory; a non-null, non-empty
        ' storage path in RWCONTROL replaces it.
        Dim rutaLocal As String = My.Application.Info.DirectoryPath

        ' DBNull is tested first so that the string comparison below only ever sees a real value.
        If Not IsDBNull(RWCONTROL("almacenamiento_archivos")) Then
            If RWCONTROL("almacenamiento_archivos") <> "" Then
                rutaLocal = RWCONTROL("almacenamiento_archivos")
            End If
        End If

        ' For company 7 the path becomes <base>\archivo\emp_7, and the lines below append
        ' \<year>\gestorsol\<yyyyMMddHHmmss>_emitidas.
        rutaLocal = rutaLocal & "\archivo\emp_" & IDEMPRESAACTIVA

        ' CDate parses fechaDesde with the current culture and throws if it is not a valid date,
        ' before any folder or Excel instance exists.
        Dim anyo As Integer = CDate(fechaDesde).Year
        ' The timestamp is precise to the second, so each export normally gets its own folder; two
        ' exports started in the same second would share one.
        Dim fechaActual As String = DateTime.Now.ToString("yyyyMMddHHmmss")

        rutaLocal = rutaLocal & "\" & anyo & "\gestorsol\" & fechaActual & "_emitidas"
        ' CreateDirectory builds every missing level of the path and does nothing if the folder
        ' already exists.
        Directory.CreateDirectory(rutaLocal)

        Dim app As Microsoft.Office.Interop.Excel.Application = CrearExcel()
        app.Visible = False
        Dim libro As Microsoft.Office.Interop.Excel.Workbook = app.Workbooks.Add
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet = libro.Worksheets(1)

        ' Column D is formatted as text before any value is written, so the short date string
        ' placed there stays text instead of being turned into an Excel date.
        hoja.Columns("D").NumberFormat = "@"

        ' contador is both the spreadsheet row and the count of invoices written. There is no
        ' header row, so the first invoice lands on row 1, and the final value is passed on to the
        ' invoice-lines export.
        Dim contador As Integer = 0
        Dim totalRegistros As Integer = tabla.Rows.Count
        ' numeroActual holds the invoice number of the spreadsheet row being filled. contadorLinea
        ' counts which line of that invoice the current table row is.
        Dim numeroActual As String = ""
        Dim contadorLinea As Integer = 1
        Try
        For i As Integer = 0 To totalRegistros - 1
            Dim tipo As Integer = 0
            Select Case tabla.Rows(i).Item("tipo")
                Case "I", "N" : tipo = 1
                Case "E" : tipo = 2
                Case "X" : tipo = 3
            End Select


            Dim tipoRe As Integer = 0
            ' The flag is 1 whenever the row carries any non-zero equivalence-surcharge rate.
            If tabla.Rows(i).Item("tipore") <> 0 Then : tipoRe = 1 : End If


            With hoja
                ' A new invoice is detected only by a change from the previous row's number. Rows
                ' numbered A, A, B, A therefore produce three spreadsheet rows, with invoice A
                ' appearing twice.
                If numeroActual <> tabla.Rows(i).Item("numero") Then
                    contador = contador + 1
                    numeroActual = tabla.Rows(i).Item("numero")
                    ' Column A is always 1, and column B repeats the running row number, so B
                    ' equals the spreadsheet row.
                    .Range("A" & contador).Value = 1
                    .Range("B" & contador).Value = contador
                    .Range("C" & contador).Value = numeroActual
                    ' ToShortDateString drops the time and formats the date with the current
                    ' culture's short pattern.
                    .Range("D" & contador).Value = CDate(tabla.Rows(i).Item("fecha")).ToShortDateString
                    .Range("E" & contador).Value = 0
                    .Range("F" & contador).Value = 0
                    .Range("G" & contador).Value = 0
                    ' Drops the first three characters of the account and converts the rest to an
                    ' integer. For example, "430000123" becomes "000123" and then 123. A shorter
                    ' or non-numeric value throws and stops the export.
                    Dim sucuentaRtf = Convert.ToInt32(CStr(tabla.Rows(i).Item("sucentaCliente")).Substring(3))
                    .Range("H" & contador).Value = sucuentaRtf

                    .Range("I" & contador).Value = tabla.Rows(i).Item("cliente")
                    .Range("J" & contador).Value = tabla.Rows(i).Item("domicilio")
                    .Range("K" & contador).Value = tabla.Rows(i).Item("poblacion")
                    .Range("L" & contador).Value = tabla.Rows(i).Item("cp")
                    .Range("M" & contador).Value = tabla.Rows(i).Item("provincia")
                    .Range("N" & contador).Value = tabla.Rows(i).Item("cif")
                    .Range("O" & contador).Value = tipo
                    .Range("P" & contador).Value = tipoRe


                    .Range("Q" & contador).Value = tabla.Rows(i).Item("telefono")


                    ' The first line's base goes to R and again to AS, the base of the first VAT
                    ' slot.
                    .Range("R" & contador).Value = tabla.Rows(i).Item("base")
                    .Range("R" & contador).NumberFormat = "###0.00"
                    .Range("S" & contador).Value = 0 ' base retencion.
                    .Range("S" & contador).NumberFormat = "###0.00"
                    .Range("T" & contador).Value = 0 ' %retencion
                    .Range("T" & contador).NumberFormat = "###0.00"
                    .Range("U" & contador).Value = 0 ' cuota retencion
                    .Range("U" & contador).NumberFormat = "###0.00"

                    .Range("V" & contador).Value = 0 ' BI extra 1
                    .Range("V" & contador).NumberFormat = "###0.00"


                    .Range("W" & contador).Value = 0 ' BI extra 2
                    .Range("W" & contador).NumberFormat = "###0.00"


                    .Range("Y" & contador).Value = 0
                    .Range("Y" & contador).NumberFormat = "###0.00"


                    .Range("X" & contador).Value = 0
                    .Range("X" & contador).NumberFormat = "###0.00"

                    .Range("Z" & contador).Value = 0 ' BI extra 5
                    .Range("Z" & contador).NumberFormat = "###0.00"


                    .Range("AA" & contador).Value = 0 ' BI extra 6
                    .Range("AA" & contador).NumberFormat = "###0.00"

                    .Range("AB" & contador).Value = 0 ' BI extra 7
                    .Range("AB" & contador).NumberFormat = "###0.00"

                    .Range("AC" & contador).Value = 0 ' BI extra 8
                    .Range("AC" & contador).NumberFormat = "###0.00"

                    .Range("AD" & contador).Value = 0 ' BI extra 9
                    .Range("AD" & contador).NumberFormat = "###0.00"


                    .Range("AE" & contador).Value = 0 ' BI extra 10
                    .Range("AE" & contador).NumberFormat = "###0.00"

                    .Range("AF" & contador).Value = 0 ' BI extra 11
                    .Range("AF" & contador).NumberFormat = "###0.00"


                    .Range("AG" & contador).Value = 0 ' BI extra 12
                    .Range("AG" & contador).NumberFormat = "###0.00"


                    .Range("AH" & contador).Value = 0 ' BI extra 13
                    .Range("AH" & contador).NumberFormat = "###0.00"

                    .Range("AI" & contador).Value = 0 ' BI extra 14
                    .Range("AI" & contador).NumberFormat = "###0.00"

                    .Range("AJ" & contador).Value = 0 ' BI extra 15
                    .Range("AJ" & contador).NumberFormat = "###0.00"

                    .Range("AK" & contador).Value = 0
                    .Range("AK" & contador).NumberFormat = "###0.00"

                    .Range("AL" & contador).Value = 0
                    .Range("AL" & contador).NumberFormat = "###0.00"


                    .Range("AM" & contador).Value = 1

                    .Range("AM" & contador).NumberFormat = "###0.00"
                    .Range("AN" & contador).Value = 1


                    .Range("AN" & contador).NumberFormat = "###0.00"

                    .Range("AO" & contador).Value = 1
                    .Range("AO" & contador).NumberFormat = "###0.00"


                    .Range("AP" & contador).Value = 0 ' RV
                    .Range("AP" & contador).NumberFormat = "###0.00"

                    .Range("AQ" & contador).Value = 0 ' RV1
                    .Range("AQ" & contador).NumberFormat = "###0.00"
                    .Range("AR" & contador).Value = 0 ' RV2
                    .Range("AR" & contador).NumberFormat = "###0.00"

                    .Range("AS" & contador).Value = tabla.Rows(i).Item("base") ' Base
                    .Range("AS" & contador).NumberFormat = "###0.00"

                    .Range("AT" & contador).Value = 0
                    .Range("AT" & contador).NumberFormat = "###0.00"

                    .Range("AU" & contador).Value = 0
                    .Range("AU" & contador).NumberFormat = "###0.00"

                    ' Slot one is AS base, AV rate, AY quota, BB surcharge rate and BE surcharge
                    ' quota. Slots two and three use AT/AW/AZ/BC/BF and AU/AX/BA/BD/BG, which the
                    ' Else branch fills for later lines of the same invoice.
                    .Range("AV" & contador).Value = tabla.Rows(i).Item("tipoiva") ' %IVA
                    .Range("AV" & contador).NumberFormat = "###0.00"

                    .Range("AW" & contador).Value = 0
                    .Range("AW" & contador).NumberFormat = "###0.00"

                    .Range("AX" & contador).Value = 0
                    .Range("AX" & contador).NumberFormat = "###0.00"

                    .Range("AY" & contador).Value = tabla.Rows(i).Item("cuotaiva") ' Cuota I.V.A.
                    .Range("AY" & contador).NumberFormat = "###0.00"

                    .Range("AZ" & contador).Value = 0
                    .Range("AZ" & contador).NumberFormat = "###0.00"

                    .Range("BA" & contador).Value = 0
                    .Range("BA" & contador).NumberFormat = "###0.00"

                    .Range("BB" & contador).Value = tabla.Rows(i).Item("tipore") ' %recargo
                    .Range("BB" & contador).NumberFormat = "###0.00"

                    .Range("BC" & contador).Value = 0
                    .Range("BC" & contador).NumberFormat = "###0.00"

                    .Range("BD" & contador).Value = 0
                    .Range("BD" & contador).NumberFormat = "###0.00"

                    .Range("BE" & contador).Value = tabla.Rows(i).Item("cuotare") ' cuota RE
                    .Range("BE" & contador).NumberFormat = "###0.00"

                    .Range("BF" & contador).Value = 0
                    .Range("BF" & contador).NumberFormat = "###0.00"

                    .Range("BG" & contador).Value = 0
                    .Range("BG" & contador).NumberFormat = "###0.00"

                    ' Retention rate and quota are taken from the invoice's first table row only.
                    .Range("BH" & contador).Value = tabla.Rows(i).Item("tiporet") ' % retencion
                    .Range("BH" & contador).NumberFormat = "###0.00"

                    .Range("BI" & contador).Value = tabla.Rows(i).Item("coutaret") ' cuota retencion
                    .Range("BI" & contador).NumberFormat = "###0.00"

                    ' BJ keeps the first row's total; later rows of the same invoice do not change
                    ' it.
                    .Range("BJ" & contador).Value = tabla.Rows(i).Item("total") ' total factura
                    .Range("BJ" & contador).NumberFormat = "###0.00"

                    .Range("BK" & contador).Value = 1
                    .Range("BL" & contador).Value = 0 ' Código tipo operación
                    .Range("BM" & contador).Value = "" ' Descripción tipo operación
                    .Range("BN" & contador).Value = "" ' Tipo rectificativo
                    .Range("BO" & contador).Value = "" ' Tipo factura rectificada
                    .Range("BP" & contador).Value = 0 ' Base rectificada
                    .Range("BQ" & contador).Value = "" ' Cuota rectificada
                    .Range("BR" & contador).Value = "" ' Cuota recargo rectificada
                    .Range("BS" & contador).Value = "" ' Código tipo facturación
                    .Range("BT" & contador).Value = "" ' Descripción tipo facturación
                    .Range("BU" & contador).Value = "" ' Tipos de factura asociados
                    .Range("BV" & contador).Value = CDate(tabla.Rows(i).Item("fecha")).ToShortDateString ' fecha operación
                    .Range("BW" & contador).Value = 0 ' Fecha cobro
                    .Range("BX" & contador).Value = 0 ' Medio cobro
                    .Range("BY" & contador).Value = 0 ' Descripción medio de cobro
                    .Range("BZ" & contador).Value = 0 ' F_Vto
                    .Range("CA" & contador).Value = 0 ' F_Pago
                    .Range("CB" & contador).Value = 0 ' Importe
                    .Range("CC" & contador).Value = "N" ' N_Serie
                    .Range("CD" & contador).Value = 0 ' N_Registro
                    .Range("CE" & contador).Value = "0:00:00" ' Hora
                    .Range("CF" & contador).Value = 0 ' Referencia
                    .Range("CG" & contador).Value = 1 ' Empresa
                    .Range("CH" & contador).Value = 1 ' DiarioD
                    .Range("CI" & contador).Value = 0 ' Concepto
                    .Range("CJ" & contador).Value = 0 ' Base_RetPago
                    .Range("CK" & contador).Value = 0 ' BaseExenta
                    ' Only the first line's VAT rate is checked here. With tipoiva 0, base 100 and
                    ' total 100, CK becomes 100; with tipoiva 21 it stays 0.
                    If tabla.Rows(i).Item("tipoiva") = 0 Then
                        .Range("CK" & contador).Value = tabla.Rows(i).Item("total")
                    End If

                    .Range("CK" & contador).NumberFormat = "###0.00"
                    .Range("CL" & contador).Value = 0 ' BaseNoSujeta
                    .Range("CL" & contador).NumberFormat = "###0.00"
                    .Range("CM" & contador).Value = 0 ' BaseExportacion
                    .Range("CM" & contador).NumberFormat = "###0.00"
                    .Range("CN" & contador).Value = 0 ' BaseOperSujetas
                    .Range("CN" & contador).NumberFormat = "###0.00"
                    .Range("CO" & contador).Value = 0 ' TotalCuotas
                    .Range("CO" & contador).NumberFormat = "###0.00"
                    .Range("CP" & contador).Value = 0 ' Suplidos
                    .Range("CP" & contador).NumberFormat = "###0.00"
                    .Range("CQ" & contador).Value = 0 ' BaseInversionSujetos
                    .Range("CQ" & contador).NumberFormat = "###0.00"
                    .Range("CR" & contador).Value = 0 ' BaseInversionExenta
                    .Range("CR" & contador).NumberFormat = "###0.00"
                    .Range("CS" & contador).Value = 0 ' InversionNoSujeta
                    .Range("CS" & contador).NumberFormat = "###0.00"

                    .Range("CT" & contador).Value = 0 ' SujetoRRSinProp
                    ' The same zero-rate test copies the base into CT. The 100 / 0% example gives
                    ' CT = 100, while any non-zero rate leaves 0.
                    If tabla.Rows(i).Item("tipoiva") = 0 Then
                        .Range("CT" & contador).Value = tabla.Rows(i).Item("base")
                    End If

                    .Range("CT" & contador).NumberFormat = "###0.00"
                    .Range("CU" & contador).Value = 0 ' SujetoRRConProp
                    .Range("CV" & contador).Value = 0 ' SujetoNoRR
                    .Range("CW" & contador).Value = 0 ' BaseExentaArt20
                    .Range("CX" & contador).Value = 0 ' BaseExentaArt21
                    .Range("CY" & contador).Value = 0 ' BaseExentaArt22
                    .Range("CZ" & contador).Value = 0 ' BaseExentaArt24
                    .Range("DA" & contador).Value = 0 ' BaseExentaOtros

                    .Range("DB" & contador).Value = 0 ' BaseNoSujetaArt7Otros
                    .Range("DB" & contador).NumberFormat = "###0.00"
                    contadorLinea = 1

                Else
                    ' Reached only for a repeated invoice number; writes go to the existing row
                    ' contador, not a new one.
                    contadorLinea = contadorLinea + 1

                    Select Case contadorLinea
                        Case 2

                            ' The second line's base is written to S and to AT, the base of VAT
                            ' slot two, replacing the zeros written with the first line.
                            .Range("S" & contador).Value = tabla.Rows(i).Item("base")
                            .Range("S" & contador).NumberFormat = "###0.00"
                            .Range("AT" & contador).Value = tabla.Rows(i).Item("base")
                            .Range("AT" & contador).NumberFormat = "###0.00"

                            .Range("AW" & contador).Value = tabla.Rows(i).Item("tipoiva") '--> tipo IVA movimiento B
                            .Range("AW" & contador).NumberFormat = "###0.00"
                            .Range("AZ" & contador).Value = tabla.Rows(i).Item("cuotaiva") 'cuota IVA
                            .Range("AZ" & contador).NumberFormat = "###0.00"
                            .Range("BC" & contador).Value = tabla.Rows(i).Item("tipore") ' tipo RE
                            .Range("BC" & contador).NumberFormat = "###0.00"
                            .Range("BF" & contador).Value = tabla.Rows(i).Item("cuotare") ' cuota RE
                            .Range("BF" & contador).NumberFormat = "###0.00"
                        Case 3

                            ' The third line fills T and slot three (AU, AX, BA, BD, BG) in the
                            ' same way.
                            .Range("T" & contador).Value = tabla.Rows(i).Item("base")
                            .Range("T" & contador).NumberFormat = "###0.00"
                            .Range("AU" & contador).Value = tabla.Rows(i).Item("base")
                            .Range("AU" & contador).NumberFormat = "###0.00"

                            .Range("AX" & contador).Value = tabla.Rows(i).Item("tipoiva") '--> tipo IVA movimiento C
                            .Range("AX" & contador).NumberFormat = "###0.00"
                            .Range("BA" & contador).Value = tabla.Rows(i).Item("cuotaiva") 'cuota IVA
                            .Range("BA" & contador).NumberFormat = "###0.00"


                            .Range("BD" & contador).Value = tabla.Rows(i).Item("tipore") ' tipo RE
                            .Range("BD" & contador).NumberFormat = "###0.00"
                            .Range("BG" & contador).Value = tabla.Rows(i).Item("cuotare") ' cuota RE
                            .Range("BG" & contador).NumberFormat = "###0.00"

                    End Select


                End If
            End With
            ' The bar moves once per table row, not once per invoice, so it tracks
            ' tabla.Rows.Count.
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)
        Next
        ' Saved as FAC inside the new folder. Because this is inside Try, an exception in the loop
        ' skips the save and leaves the folder without the workbook.
        libro.SaveAs(rutaLocal & "\FAC")
        Finally
        ' Close(False) discards unsaved changes without prompting; after a successful SaveAs
        ' nothing is lost, and after a failure the partial sheet is dropped.
        libro.Close(False)
        app.Quit()

        ' COM references are released from sheet to workbook to application, and the process is
        ' only told to quit once the workbook is closed.
        Marshal.ReleaseComObject(hoja)
        Marshal.ReleaseComObject(libro)
        Marshal.ReleaseComObject(app)

        hoja = Nothing
        libro = Nothing
        app = Nothing
        ' Collecting and waiting for finalizers also frees the Range wrappers created in the loop,
        ' which were never released explicitly, so the Excel process can exit.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try

        ' Runs only after the workbook was saved and Excel was released. Both routines receive the
        ' same folder, and the second one gets the number of invoice rows written plus the year.
        lineasClientesExcelGestorsol(rutaLocal, tabla)
        lineasFacturasEmitidasExcelGestorsol(rutaLocal, contador, anyo)

        ' Opens the export folder in Windows Explorer so the user can see the generated files.
        Process.Start("explorer.exe", rutaLocal)
    End Sub
End Module
