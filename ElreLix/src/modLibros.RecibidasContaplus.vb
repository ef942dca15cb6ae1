' Exports a table of received invoices to a new Excel workbook with a fixed column layout, one
' worksheet row per invoice number. The workbook goes into a per-company, per-year, timestamped
' folder under a "gestorsol" directory. The procedure walks the table rows in order: a change of
' invoice number writes a full header block on a new row. Further rows of the same invoice fill
' the second and third tax-rate column groups of that row. Excel is driven through COM interop and
' is closed and released in a Finally block; two other export routines then write to the same
' folder, given the table, the invoice count and the year.
Imports System.IO

Partial Module modLibros

    ''' <summary>
    ''' Reads these columns from each row of tabla: tipo, tipore, subcuenta, numero, fecha,
    ''' proveedor, domicilio, poblacion, cp, provincia, cif, telefono, base, tipoiva, cuotaiva,
    ''' cuotare, tiporet, coutaret and total. frmProgreso is advanced by one step per table row. The
    ''' folder of results is opened in Explorer only if the whole export finishes without an
    ''' exception.
    ''' </summary>
    Friend Sub ExportarFacturasRecibidasExcelContaplus(tabla As DataTable, fechaDesde$, fechaHasta$, actividad$, totalBase#, totaliva#, totalRe#, totalRet#, totalTotal#, frmProgreso As frmProgreso)

        ' Preparamos el directorio
        Dim directorioDestino$ = My.Application.Info.DirectoryPath
        ' AndAlso short-circuits, so the string comparison is never run on a DBNull value. A null
        ' or empty storage setting leaves the application directory as the base.
        If Not IsDBNull(RWCONTROL!almacenamiento_archivos) AndAlso RWCONTROL!almacenamiento_archivos <> "" Then
            directorioDestino = RWCONTROL!almacenamiento_archivos
        End If
        ' For company 3 the path becomes
        ' <base>\archivo\emp_3\<year>\gestorsol\<timestamp>_recibidas once the next lines add the
        ' year and timestamp.
        directorioDestino &= "\archivo\emp_" & IDEMPRESAACTIVA
        ' The year comes from the start date, parsed with the current culture by CDate. An
        ' unparsable string throws here, before Excel is started. The same year is passed to the
        ' invoice-lines export at the end.
        Dim Ano As Integer = CDate(fechaDesde).Year
        ' This fourteen-digit timestamp, precise to the second, gives each export its own folder,
        ' so earlier exports are not overwritten.
        Dim fechaFormat As String = Date.Now.ToString("yyyyMMddHHmmss")
        directorioDestino &= "\" & Ano & "\gestorsol\" & fechaFormat & "_recibidas"
        ' CreateDirectory builds every missing parent folder and does nothing if the folder
        ' already exists.
        Directory.CreateDirectory(directorioDestino)

        'creamos el excel
        Dim excel = CrearExcel()
        Dim libro = excel.Workbooks.Add()
        Dim hoja As Microsoft.Office.Interop.Excel.Worksheet = libro.Worksheets(1)
        ' Column E is set to text format so the short-date strings written there stay text and are
        ' not reinterpreted by Excel. Column BO gets the same string without this format.
        hoja.Columns("E").NumberFormat = ("@")
        ' unaFactura counts invoices and is also the worksheet row of the current one. There is no
        ' header row, so the first invoice lands on row 1. Its final value, the number of rows
        ' written, goes to the invoice-lines export.
        Dim unaFactura As Integer = 0
        ' Starts empty, so the first table row always opens an invoice unless its numero is itself
        ' empty.
        Dim numeroFactura$ = ""
        ' Position of the current table row within its invoice: 1 for the row that opened it, then
        ' 2, 3 and so on.
        Dim tipoLinea As Integer = 1
        Dim tipoAcepta As Integer


        Try
        ' Rows must arrive grouped by numero. Only a change from the previous row starts a new
        ' worksheet row, so a number that reappears later gets a second, separate worksheet row.
        For item = 0 To tabla.Rows.Count - 1


            'buscamos el número de factura
            Dim tipo As Object = tabla.Rows(item)("tipo")
            Dim tipoIrpf As Integer = 0
            ' Maps tipo to the IRPF code written in column O: "I" or "N" gives 1, "E" gives 2, "X"
            ' gives 3, and any other value leaves 0.
            If tipo = "I" Or tipo = "N" Then
                tipoIrpf = 1
            ElseIf tipo = "E" Then
                tipoIrpf = 2
            ElseIf tipo = "X" Then
                tipoIrpf = 3
            End If

            'chequeamos el tipo de re
            Dim tipoRe As Integer = 0
            ' Any nonzero tipore sets the flag written to column P; the rate itself goes to BB.
            If tabla.Rows(item)("tipore") <> 0 Then
                tipoRe = 1
            End If

            'tipo de acepta
            tipoAcepta = 0
            ' A subcuenta whose first three characters are not "400" sets the flag written to
            ' column CJ. A subcuenta shorter than three characters makes Substring throw.
            If tabla.Rows(item)("subcuenta").ToString.Substring(0, 3) <> "400" Then
                tipoAcepta = 1
            End If

            With hoja

                'nueva factura
                If numeroFactura <> tabla.Rows(item)("numero") Then
                    ' Only the first row of each invoice writes the header block below. Its values
                    ' (base, rates, quotas, total) therefore come from that row alone.
                    unaFactura += 1
                    numeroFactura = tabla.Rows(item)("numero")

                    'la cabecera es para la cuenta del gasto
                    ' en el fichero de gestorsol  nos movemos por grupo de subcuentas
                    'hay que localizar exactamente el enlace con la subcuenta
                    'tipo de enlace Contaplus-Gestorsol
                    '602 sin iva ----  620 con iva
                    '6300000	6000017 prov fijo
                    '6292	6000003 prov fijo
                    '62800	6000004 prov fijo

                    .Range("A" & unaFactura).Value = 1

                    ' misma factura
                    .Range("B" & unaFactura).Value = unaFactura
                    ' Column F below receives the subcuenta without its first three characters,
                    ' converted to an integer. For example, "4000000012" keeps "0000012", which
                    ' becomes 12. A non-numeric remainder makes Convert.ToInt32 throw.
                    .Range("C" & unaFactura).Value = numeroFactura

                    ' espacio nif
                    .Range("D" & unaFactura).Value = ""

                    ' fecha factura
                    .Range("E" & unaFactura).Value = CDate(tabla.Rows(item)("fecha")).ToShortDateString

                    ' aqui hay que localizar el numero de cuenta excel para hacer un error de elreLix
                    Dim numSubcuenta As Integer = Convert.ToInt32(CStr(tabla.Rows(item)("subcuenta").Substring(3))) 'localizamos los últimos dígitos 

                    ' subcuenta
                    .Range("F" & unaFactura).Value = numSubcuenta

                    .Range("G" & unaFactura).Value = 0
                    'punteo
                    .Range("H" & unaFactura).Value = ""
                    'NOMCENT:  Nombre del proveedor
                    .Range("I" & unaFactura).Value = tabla.Rows(item)("proveedor")

                    'DIRCENT: direccion proveedor
                    .Range("J" & unaFactura).Value = tabla.Rows(item)("domicilio")
                    'POBCENT:  poblacion
                    .Range("K" & unaFactura).Value = tabla.Rows(item)("poblacion")
                    'CPCENT: Codigo postal
                    .Range("L" & unaFactura).Value = tabla.Rows(item)("cp")
                    'PROVCENT : provincia del proveedor
                    .Range("M" & unaFactura).Value = tabla.Rows(item)("provincia")
                    'NIFCENT:  CIF del proveedor
                    .Range("N" & unaFactura).Value = tabla.Rows(item)("cif")
                    'IRPF-- TIPOIRPF tipo irpf
                    .Range("O" & unaFactura).Value = tipoIrpf
                    'AREPERFIL re SI o NO
                    .Range("P" & unaFactura).Value = tipoRe
                    'TELEFCENT  Telefono del proveedor
                    .Range("Q" & unaFactura).Value = tabla.Rows(item)("telefono")

                    'BASE + formato
                    .Range("R" & unaFactura).Value = tabla.Rows(item)("base")
                    ' "###0.00" shows two decimals without a thousands separator, so 1234.5
                    ' displays as 1234.50. Every numeric amount column in the row uses this same
                    ' format.
                    .Range("R" & unaFactura).NumberFormat = ("###0.00")

                    'IVA + formato
                    .Range("S" & unaFactura).Value = 0
                    ' S and T start at zero and are overwritten with the base of the second and
                    ' third rows of the same invoice by the Select Case below.
                    .Range("S" & unaFactura).NumberFormat = ("###0.00")

                    'RET + formato
                    .Range("T" & unaFactura).Value = 0
                    .Range("T" & unaFactura).NumberFormat = ("###0.00")

                    'Rec + formato
                    .Range("U" & unaFactura).Value = 0
                    .Range("U" & unaFactura).NumberFormat = ("###0.00")

                    'TOTAL + formato
                    .Range("V" & unaFactura).Value = 0
                    .Range("V" & unaFactura).NumberFormat = ("###0.00")


                    'BASE.USD + formato
                    .Range("W" & unaFactura).Value = 0
                    .Range("W" & unaFactura).NumberFormat = ("###0.00")

                    'V-RET.USD  + formato
                    .Range("Y" & unaFactura).Value = 0
                    .Range("Y" & unaFactura).NumberFormat = ("###0.00")

                    'IVA.USD + formato
                    .Range("X" & unaFactura).Value = 0
                    .Range("X" & unaFactura).NumberFormat = ("###0.00")

                    'V-REC.USD + formato
                    .Range("Z" & unaFactura).Value = 0
                    .Range("Z" & unaFactura).NumberFormat = ("###0.00")

                    'TOTAL.USD + formato
                    .Range("AA" & unaFactura).Value = 0
                    .Range("AA" & unaFactura).NumberFormat = ("###0.00")

                    'BASE.EUR + formato
                    .Range("AB" & unaFactura).Value = 0
                    .Range("AB" & unaFactura).NumberFormat = ("###0.00")

                    'IVA.EUR + formato
                    .Range("AC" & unaFactura).Value = 0
                    .Range("AC" & unaFactura).NumberFormat = ("###0.00")

                    'V-RET.EUR + formato
                    .Range("AD" & unaFactura).Value = 0
                    .Range("AD" & unaFactura).NumberFormat = ("###0.00")

                    'V-REC.EUR + formato
                    .Range("AE" & unaFactura).Value = 0
                    .Range("AE" & unaFactura).NumberFormat = ("###0.00")

                    'TOTAL.EUR +formato
                    .Range("AF" & unaFactura).Value = 0
                    .Range("AF" & unaFactura).NumberFormat = ("###0.00")

                    'INGRESO.USD
                    .Range("AG" & unaFactura).Value = 0
                    .Range("AG" & unaFactura).NumberFormat = ("###0.00")

                    'V-INGRES.USD
                    .Range("AH" & unaFactura).Value = 0
                    .Range("AH" & unaFactura).NumberFormat = ("###0.00")

                    'INGRES.EUR
                    .Range("AI" & unaFactura).Value = 0
                    .Range("AI" & unaFactura).NumberFormat = ("###0.00")

                    'V-INGRE.EUR
                    .Range("AJ" & unaFactura).Value = 0
                    .Range("AJ" & unaFactura).NumberFormat = ("###0.00")

                    'TOTAL.ING
                    .Range("AK" & unaFactura).Value = 0
                    .Range("AK" & unaFactura).NumberFormat = ("###0.00")

                    'BRUTOIVA
                    .Range("AL" & unaFactura).Value = 0
                    .Range("AL" & unaFactura).NumberFormat = ("###0.00")

                    'BRUTORET
                    .Range("AM" & unaFactura).Value = 0
                    .Range("AM" & unaFactura).NumberFormat = ("###0.00")

                    'IMPORTE
                    .Range("AN" & unaFactura).Value = 0
                    .Range("AN" & unaFactura).NumberFormat = ("###0.00")

                    'IMPORTEIVA
                    .Range("AO" & unaFactura).Value = 0
                    .Range("AO" & unaFactura).NumberFormat = ("###0.00")

                    'IMPORTERET
                    .Range("AP" & unaFactura).Value = 0
                    .Range("AP" & unaFactura).NumberFormat = ("###0.00")

                    'IMPORTEEXTRA
                    .Range("AQ" & unaFactura).Value = 0
                    .Range("AQ" & unaFactura).NumberFormat = ("###0.00")

                    'BRUTO
                    .Range("AR" & unaFactura).Value = 0
                    .Range("AR" & unaFactura).NumberFormat = ("###0.00")

                    'MODCALIVA
                    .Range("AS" & unaFactura).Value = tabla.Rows(item)("base")
                    ' AS repeats the first row's base, the same value written to R.
                    .Range("AS" & unaFactura).NumberFormat = ("###0.00")

                    'BASEINTIVA
                    .Range("AT" & unaFactura).Value = 0
                    .Range("AT" & unaFactura).NumberFormat = ("###0.00")

                    'IVAINTIVA
                    .Range("AU" & unaFactura).Value = 0
                    .Range("AU" & unaFactura).NumberFormat = ("###0.00")

                    'BASEPORTIVA
                    .Range("AV" & unaFactura).Value = tabla.Rows(item)("tipoiva")
                    ' AV holds the first row's tipoiva and AY its cuotaiva. The matching second
                    ' and third row values go to AW/AZ and AX/BA.
                    .Range("AV" & unaFactura).NumberFormat = ("###0.00")

                    'IVAPORTIVA
                    .Range("AW" & unaFactura).Value = 0
                    ' Placeholder zero that Case 2 replaces with the second row's tipoiva when the
                    ' invoice has one.
                    .Range("AW" & unaFactura).NumberFormat = ("###0.00")

                    'BASEIVAEXT
                    .Range("AX" & unaFactura).Value = 0
                    ' Placeholder zero that Case 3 replaces with the third row's tipoiva when the
                    ' invoice has one.
                    .Range("AX" & unaFactura).NumberFormat = ("###0.00")

                    'IVAIVAEXT
                    .Range("AY" & unaFactura).Value = tabla.Rows(item)("cuotaiva")
                    .Range("AY" & unaFactura).NumberFormat = ("###0.00")

                    'BASEPORIVAEXT
                    .Range("AZ" & unaFactura).Value = 0
                    .Range("AZ" & unaFactura).NumberFormat = ("###0.00")

                    'IVAPORIVAEXT
                    .Range("BA" & unaFactura).Value = 0
                    .Range("BA" & unaFactura).NumberFormat = ("###0.00")

                    'TIPORE
                    .Range("BB" & unaFactura).Value = tabla.Rows(item)("tipore")
                    .Range("BB" & unaFactura).NumberFormat = ("###0.00")

                    'BASERE
                    .Range("BC" & unaFactura).Value = 0
                    .Range("BC" & unaFactura).NumberFormat = ("###0.00")

                    'IVARE
                    .Range("BD" & unaFactura).Value = 0
                    .Range("BD" & unaFactura).NumberFormat = ("###0.00")

                    'CUOTARE
                    .Range("BE" & unaFactura).Value = tabla.Rows(item)("cuotare")
                    .Range("BE" & unaFactura).NumberFormat = ("###0.00")

                    'BASERECEQ
                    .Range("BF" & unaFactura).Value = 0
                    .Range("BF" & unaFactura).NumberFormat = ("###0.00")

                    'IVARECEQ
                    .Range("BG" & unaFactura).Value = 0
                    .Range("BG" & unaFactura).NumberFormat = ("###0.00")

                    'TIPORET
                    .Range("BH" & unaFactura).Value = tabla.Rows(item)("tiporet")
                    .Range("BH" & unaFactura).NumberFormat = ("###0.00")

                    'COUTARET
                    .Range("BI" & unaFactura).Value = tabla.Rows(item)("coutaret")
                    .Range("BI" & unaFactura).NumberFormat = ("###0.00")

                    'TOTALFAC
                    .Range("BJ" & unaFactura).Value = tabla.Rows(item)("total")
                    ' BJ carries only the first row's total; later rows of the same invoice do not
                    ' add to it.
                    .Range("BJ" & unaFactura).NumberFormat = ("###0.00")

                    'TIPOLIN  (factura 1)
                    .Range("BK" & unaFactura).Value = 1

                    ' Fruta, serie y presupuesto a VACIO
                    .Range("BL" & unaFactura).Value = ""
                    .Range("BM" & unaFactura).Value = ""

                    'NUMDOC
                    .Range("BN" & unaFactura).Value = 0

                    'FECHACOBRO (igual a fechaingreso)
                    .Range("BO" & unaFactura).Value = CDate(tabla.Rows(item)("fecha")).ToShortDateString

                    'HORACOBRO
                    .Range("BP" & unaFactura).Value = "0:00:00"

                    'RETKILO
                    .Range("BQ" & unaFactura).Value = 0


                    'AVISO
                    .Range("BR" & unaFactura).Value = ""

                    'REFFISC13
                    .Range("BS" & unaFactura).Value = ""

                    'RUTAFISC
                    .Range("BT" & unaFactura).Value = ""

                    'CONTTR347
                    .Range("BU" & unaFactura).Value = 0

                    'PORCEST
                    .Range("BV" & unaFactura).Value = 100

                    'FORMATO
                    .Range("BI" & unaFactura).NumberFormat = ("###0.00")

                    'TIPOTRASL
                    .Range("BW" & unaFactura).Value = 1

                    'TIPOPROV
                    .Range("BX" & unaFactura).Value = 1

                    'SERIEAUT
                    .Range("BY" & unaFactura).Value = 0


                    ' BY was just set to 0 and keeps it unless the first row has a zero tipoiva.
                    ' In that case it takes that row's total: base 100 with total 100 puts 100
                    ' here.
                    If tabla.Rows(item)("tipoiva") = 0 Then
                        .Range("BY" & unaFactura).Value = tabla.Rows(item)("total")
                    End If
                    .Range("BY" & unaFactura).NumberFormat = ("###0.00")

                    'IMPREMPDIT1
                    .Range("BZ" & unaFactura).Value = 0
                    .Range("BZ" & unaFactura).NumberFormat = ("###0.00")

                    'IMPREMPDIT2
                    .Range("CA" & unaFactura).Value = 0
                    .Range("CA" & unaFactura).NumberFormat = ("###0.00")

                    'IMPREMPDIT3
                    .Range("CB" & unaFactura).Value = 0
                    .Range("CB" & unaFactura).NumberFormat = ("###0.00")

                    'IMPREMPDIT4
                    .Range("CC" & unaFactura).Value = 0
                    .Range("CC" & unaFactura).NumberFormat = ("###0.00")

                    'EMPDPTODOCIND
                    .Range("CD" & unaFactura).Value = 0
                    .Range("CD" & unaFactura).NumberFormat = ("###0.00")

                    'EMPDPTODOCIMP1
                    .Range("CE" & unaFactura).Value = 0
                    .Range("CE" & unaFactura).NumberFormat = ("###0.00")

                    'EMPDPTODOCIMP2
                    .Range("CF" & unaFactura).Value = 0
                    .Range("CF" & unaFactura).NumberFormat = ("###0.00")

                    'EMPDPTODOCIMP3
                    .Range("CG" & unaFactura).Value = 0
                    .Range("CG" & unaFactura).NumberFormat = ("###0.00")

                    'EMPDPTODOCIMP4
                    .Range("CH" & unaFactura).Value = 0
                    ' Same rule as BY: with a zero tipoiva on the first row, CH receives that
                    ' row's base instead of 0.
                    If tabla.Rows(item)("tipoiva") = 0 Then
                        .Range("CH" & unaFactura).Value = tabla.Rows(item)("base")
                    End If
                    .Range("CH" & unaFactura).NumberFormat = ("###0.00")

                    'BUSTRICOL
                    .Range("CI" & unaFactura).Value = 0


                    'CUENTA-CLIENTE
                    .Range("CJ" & unaFactura).Value = tipoAcepta


                    'HASHCONCEP
                    .Range("CK" & unaFactura).Value = ""

                    'VARIOSTO
                    .Range("CL" & unaFactura).Value = 0
                    .Range("CL" & unaFactura).NumberFormat = ("###0.00")

                    'la tipoLinea sirve para saber si es una factura o un abono 
                    tipoLinea = 1

                Else
                    ' nueva linea

                    tipoLinea += 1
                    ' tipoLinea was incremented just above, so the second row of an invoice
                    ' reaches Case 2 and the third reaches Case 3.
                    Select Case tipoLinea
                        ' Example: an invoice whose first row was a 21% line and whose second is a
                        ' 10% line. The 10% base goes to S and AT, its rate to AW, its quota to
                        ' AZ, and its re rate and quota to BC and BF.
                        Case 2
                            ' 2 TIPO IVA 
                            '"S"
                            .Range("S" & unaFactura).Value = tabla.Rows(item)("base")
                            .Range("S" & unaFactura).NumberFormat = ("###0.00")
                            '"AT"
                            .Range("AT" & unaFactura).Value = tabla.Rows(item)("base")
                            .Range("AT" & unaFactura).NumberFormat = ("###0.00")
                            '"AW"
                            .Range("AW" & unaFactura).Value = tabla.Rows(item)("tipoiva")
                            .Range("AW" & unaFactura).NumberFormat = ("###0.00")
                            '"AZ"
                            .Range("AZ" & unaFactura).Value = tabla.Rows(item)("cuotaiva")
                            .Range("AZ" & unaFactura).NumberFormat = ("###0.00")
                            ' "BC"
                            .Range("BC" & unaFactura).Value = tabla.Rows(item)("tipore")
                            .Range("BC" & unaFactura).NumberFormat = ("###0.00")
                            '"BF"
                            .Range("BF" & unaFactura).Value = tabla.Rows(item)("cuotare")
                            .Range("BF" & unaFactura).NumberFormat = ("###0.00")
                        ' The third row of the invoice fills the parallel group T, AU, AX, BA, BD
                        ' and BG on the same worksheet row.
                        Case 3
                            ' 3 TIPO IVA
                            '"T"
                            .Range("T" & unaFactura).Value = tabla.Rows(item)("base")
                            .Range("T" & unaFactura).NumberFormat = ("###0.00")
                            '"AU"
                            .Range("AU" & unaFactura).Value = tabla.Rows(item)("base")
                            .Range("AU" & unaFactura).NumberFormat = ("###0.00")
                            '"AX"
                            .Range("AX" & unaFactura).Value = tabla.Rows(item)("tipoiva")
                            .Range("AX" & unaFactura).NumberFormat = ("###0.00")
                            '"BA"
                            .Range("BA" & unaFactura).Value = tabla.Rows(item)("cuotaiva")
                            .Range("BA" & unaFactura).NumberFormat = ("###0.00")
                            '"BD"
                            .Range("BD" & unaFactura).Value = tabla.Rows(item)("tipore")
                            .Range("BD" & unaFactura).NumberFormat = ("###0.00")
                            '"BG"
                            .Range("BG" & unaFactura).Value = tabla.Rows(item)("cuotare")
                            .Range("BG" & unaFactura).NumberFormat = ("###0.00")

                        ' A fourth or later row of the same invoice writes nothing, so only the
                        ' first three rows of an invoice appear in the sheet.
                        Case Else

                    End Select

                End If

            End With

            ' The bar moves once per table row, not once per invoice, so its maximum is expected
            ' to match the table's row count.
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)
        Next

        ' The file is named FRE inside the timestamped folder. No extension is given, so the saved
        ' name and format follow Excel's defaults. An exception in the loop skips this save, and
        ' the Close(False) below then discards the workbook.
        libro.SaveAs(directorioDestino & "\FRE")
        Finally
        ' False closes without a save prompt; on success the workbook was saved above.
        libro.Close(False)
        ' Quit runs before the COM references are released, so Excel is told to exit while the
        ' references are still valid.
        excel.Quit()
        'para que se cierre el proceso de excel
        System.Runtime.InteropServices.Marshal.ReleaseComObject(hoja)
        ' Each COM reference is released explicitly, and the variables are set to Nothing, so that
        ' no .NET wrapper keeps the Excel process alive.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(libro)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(excel)
        hoja = Nothing
        libro = Nothing
        excel = Nothing
        ' Collecting and then waiting for finalizers clears any remaining runtime wrappers around
        ' Excel objects, letting the Excel process end.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try

        ' GUARDAMOS EL FICHERO DEL MISMO AÑO
        lineasProveedoresExcelGestorsol(directorioDestino, tabla)
        ' Reached only when the Try block finished without an exception, since an exception
        ' propagates once the Finally cleanup has run. Both follow-up exports write into the same
        ' folder as FRE.
        lineasFacturasRecibidasExcelGestorsol(directorioDestino, unaFactura, Ano)

        ' Opens the result folder in Windows Explorer so the user sees the exported files.
        Process.Start("explorer.exe", directorioDestino)

    End Sub

End Module
