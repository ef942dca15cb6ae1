' Exports a table of received invoices to an Excel workbook in the column layout of the Caiconta
' import (accounting software), saved in a per-company, per-year folder. It writes a header row,
' then collapses consecutive table rows with the same supplier CIF and invoice number into one
' sheet row holding up to three tax-base/VAT groups. It then computes each invoice's total, saves
' the workbook, releases every Excel COM object in a Finally block and opens the folder in
' Explorer. The table must be sorted so that all lines of one invoice are adjacent.
Imports Microsoft.Office.Interop.Excel
Imports System.IO
Imports Microsoft.VisualBasic.Logging
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Partial Module modLibros

    '  AQUI FUNCIONES DE EXPORTACION A CAICONTA (ENTRADA FACTURAS RECIBIDAS)

    Friend Sub ExportarFacturasRecibidasExcelCaiconta(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String,
                                              ByVal actividad As String, ByVal totalBase As Double, ByVal totaliva As Double,
                                              ByVal totalRe As Double, ByVal totalRet As Double, ByVal totalTotal As Double,
                                              ByVal frmProgreso As frmProgreso)


        Dim ruta As String = My.Application.Info.DirectoryPath


        ' The DBNull check has to come before the "<>" comparison, because comparing DBNull with a
        ' string would throw; a null or empty setting leaves the application folder as the base.
        If IsDBNull(RWCONTROL.Item("almacenamiento_archivos")) = False Then
            If RWCONTROL.Item("almacenamiento_archivos") <> "" Then
                ruta = CStr(RWCONTROL.Item("almacenamiento_archivos"))


            End If
        End If


        ' With base "D:\datos", company 7 and a period starting in 2024, the final folder is
        ' D:\datos\archivo\emp_7\2024\caiconta.
        ruta = ruta & "\archivo\emp_" & CStr(IDEMPRESAACTIVA)


        ' The year folder comes from the start date only, parsed with the current culture.
        Dim ejercicio = CDate(fechaDesde).Year
        ' A timestamp to the second prefixes the file name, so repeated exports normally don't
        ' overwrite each other.
        Dim fechaactualNombre = Date.Now.ToString("yyyyMMddHHmmss")

        ruta = ruta & "\" & CStr(ejercicio) & "\caiconta"

        ' CreateDirectory builds any missing levels and does nothing if the folder already exists.
        System.IO.Directory.CreateDirectory(ruta)
        'Se crea el objeto de Excel
        Dim OBJEXCEL As Microsoft.Office.Interop.Excel.Application
        OBJEXCEL = CrearExcel()

        ' Both objects start as Nothing so the Finally block can close and release only what was
        ' actually created.
        Dim LIBROEXCEL As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Try

        'Creamos el libro de trabajo
        LIBROEXCEL = OBJEXCEL.Workbooks.Add()

        ' The header row and every invoice go on the workbook's first sheet.
        oSheet = LIBROEXCEL.Worksheets(1)


        ' The header row number is also the running sheet row; it is incremented before each new
        ' invoice, so the first invoice lands on row 2.
        Dim colum As Integer = 1
        'CABECERAS COLUMNAS

        oSheet.Range("A" & colum).Value = "Orden"
        oSheet.Range("A" & colum).ColumnWidth = 10


        oSheet.Range("B" & colum).Value = "Núm. de factura"
        oSheet.Range("B" & colum).ColumnWidth = 14


        oSheet.Range("C" & colum).Value = "Fecha de entrada"
        oSheet.Range("C" & colum).ColumnWidth = 12


        oSheet.Range("D" & colum).Value = "Fecha de factura"
        oSheet.Range("D" & colum).ColumnWidth = 12


        oSheet.Range("E" & colum).Value = "Pais"
        oSheet.Range("E" & colum).ColumnWidth = 10


        oSheet.Range("F" & colum).Value = "NIF"
        oSheet.Range("F" & colum).ColumnWidth = 13


        oSheet.Range("G" & colum).Value = "Nombre acreedor"
        oSheet.Range("G" & colum).ColumnWidth = 40


        oSheet.Range("H" & colum).Value = "C.P."
        oSheet.Range("H" & colum).ColumnWidth = 10

        oSheet.Range("I" & colum).Value = "Concepto"
        oSheet.Range("I" & colum).ColumnWidth = 40

        oSheet.Range("J" & colum).Value = "Importe BI 1"
        oSheet.Range("J" & colum).ColumnWidth = 13

        oSheet.Range("K" & colum).Value = "% IVA 1"
        oSheet.Range("K" & colum).ColumnWidth = 13

        oSheet.Range("L" & colum).Value = "Importe BI 2"
        oSheet.Range("L" & colum).ColumnWidth = 13

        oSheet.Range("M" & colum).Value = "% IVA 2"
        oSheet.Range("M" & colum).ColumnWidth = 13


        oSheet.Range("N" & colum).Value = "Importe BI 3"
        oSheet.Range("N" & colum).ColumnWidth = 13

        oSheet.Range("O" & colum).Value = "% IVA 3"
        oSheet.Range("O" & colum).ColumnWidth = 13

        oSheet.Range("P" & colum).Value = "IRPF"
        oSheet.Range("P" & colum).ColumnWidth = 13

        oSheet.Range("Q" & colum).Value = "Tipo operacion (340)"
        oSheet.Range("Q" & colum).ColumnWidth = 13

        oSheet.Range("R" & colum).Value = "Importe IVA 1"
        oSheet.Range("R" & colum).ColumnWidth = 13

        oSheet.Range("S" & colum).Value = "Importe IVA 2"
        oSheet.Range("S" & colum).ColumnWidth = 13

        oSheet.Range("T" & colum).Value = "Importe IVA 3"
        oSheet.Range("T" & colum).ColumnWidth = 13

        oSheet.Range("U" & colum).Value = "Cuota IRPF"
        oSheet.Range("U" & colum).ColumnWidth = 13

        oSheet.Range("V" & colum).Value = "Total factura"
        oSheet.Range("V" & colum).ColumnWidth = 13

        oSheet.Range("W" & colum).Value = "Cuenta BI 1"
        oSheet.Range("W" & colum).ColumnWidth = 13

        oSheet.Range("X" & colum).Value = "Cuenta BI 2"
        oSheet.Range("X" & colum).ColumnWidth = 13

        oSheet.Range("Y" & colum).Value = "Cuenta BI 3"
        oSheet.Range("Y" & colum).ColumnWidth = 13

        oSheet.Range("Z" & colum).Value = "Cuenta IVA 1"
        oSheet.Range("Z" & colum).ColumnWidth = 13

        oSheet.Range("AA" & colum).Value = "Cuenta IVA 2"
        oSheet.Range("AA" & colum).ColumnWidth = 13

        oSheet.Range("AB" & colum).Value = "Cuenta IVA 3"
        oSheet.Range("AB" & colum).ColumnWidth = 13

        oSheet.Range("AC" & colum).Value = "Cuenta IRPF"
        oSheet.Range("AC" & colum).ColumnWidth = 13

        oSheet.Range("AD" & colum).Value = "Cuenta contable acreedor"
        oSheet.Range("AD" & colum).ColumnWidth = 13

        oSheet.Range("AE" & colum).Value = "Concepto acreedor"
        oSheet.Range("AE" & colum).ColumnWidth = 40

        oSheet.Range("AF" & colum).Value = "Concepto contrapartida"
        oSheet.Range("AF" & colum).ColumnWidth = 13

        ' Bold and a medium border frame mark header row A:AF.
        oSheet.Range("A" & colum & ":AF" & colum & "").Font.Bold = True
        oSheet.Range("A" & colum & ":AF" & colum & "").BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)


        ' Formatting the dates and NIF columns as text keeps Excel from reinterpreting them, for
        ' example dropping leading zeros from a NIF.
        oSheet.Columns("C").NumberFormat = "@"
        oSheet.Columns("D").NumberFormat = "@"
        oSheet.Columns("F").NumberFormat = "@"

        ' With an empty table the loop is skipped, and a workbook containing only the header is
        ' still saved.
        Dim filaActual As Integer = tabla.Rows.Count ' Número de filas del DataTable
        Dim numfac = "" 'guardar el numero de factura para comprobar las tablas con carios lineas de iva
        ' The order number counts invoices, not table rows, so three VAT lines of one invoice
        ' share one order number.
        Dim totvt As Integer = 1 ' contador de orden de las facturas
        Dim totalvent As Double = 0.0 'sumar totales
        Dim proveedorguardar As String = ""
        Dim totlinpro As Integer = 1

        ' Recorremos los datos del DataTable
        For i As Integer = 0 To filaActual - 1
            ' Obtenemos los valores de las columnas del DataTable
            Dim columna1Value As Double = CDbl(tabla.Rows(i)("base"))
            Dim columna2Value As Double = CDbl(tabla.Rows(i)("cuotaiva"))
            ' The withholding amount is negated; a coutaret of -15 gives 15 in column U.
            Dim columna3Value As Double = CDbl(-tabla.Rows(i)("coutaret"))
            Dim numerfac As String = CStr(tabla.Rows(i)("numero"))
            Dim cifproveedor As String = CStr(tabla.Rows(i)("cif"))

            ' Escribimos los valores en Excel en la fila actual

            With oSheet
                ' Grouping compares only with the previous row, so lines of one invoice that are
                ' not adjacent in the table become separate sheet rows.
                If proveedorguardar = cifproveedor AndAlso numfac = numerfac Then


                    totlinpro = totlinpro + 1
                    ' The second and third lines of an invoice fill the BI 2 and BI 3 groups on
                    ' the same sheet row; a fourth or later line matches no case and writes no
                    ' columns, but its amounts still reach the total in column V.
                    Select Case totlinpro

                        Case 2

                            .Range("L" & colum).Value = columna1Value
                            .Range("L" & colum).NumberFormat = "###0.00"
                            .Range("M" & colum).Value = tabla.Rows(i)("tipoiva")
                            .Range("M" & colum).NumberFormat = "###0.00"

                            .Range("S" & colum).Value = columna2Value
                            .Range("S" & colum).NumberFormat = "###0.00"
                            .Range("X" & colum).Value = tabla.Rows(i)("cuentaBi")
                            ' Every VAT group gets the 472 account, as formatted by
                            ' formatoCuentaContable.
                            .Range("AA" & colum).Value = modContabilidad.formatoCuentaContable("472")
                        Case 3

                            .Range("N" & colum).Value = columna1Value
                            .Range("N" & colum).NumberFormat = "###0.00"
                            .Range("O" & colum).Value = tabla.Rows(i)("tipoiva")
                            .Range("O" & colum).NumberFormat = "###0.00"

                            .Range("T" & colum).Value = columna2Value
                            .Range("T" & colum).NumberFormat = "###0.00"
                            .Range("Y" & colum).Value = tabla.Rows(i)("cuentaBi")

                            .Range("AB" & colum).Value = modContabilidad.formatoCuentaContable("472")

                    End Select

                Else
                    ' A new invoice resets the line counter and the running total, then moves to
                    ' the next sheet row.
                    totlinpro = 1
                    totalvent = 0
                    colum = colum + 1

                    numfac = CStr(tabla.Rows(i)("numero"))
                    Dim pais As String = "ES"
                    proveedorguardar = CStr(tabla.Rows(i)("cif"))
                    Dim cifprove As String = proveedorguardar
                    If cifprove <> "" Then
                        ' When both leading characters are letters they become the country, so
                        ' "PT123456789" gives E = "PT" and F = "123456789". Otherwise E stays "ES".
                        If cifprove.Length > 1 AndAlso Char.IsLetter(cifprove(0)) AndAlso Char.IsLetter(cifprove(1)) Then
                            ' Si es una letra
                            pais = cifprove.Substring(0, 2)

                            cifprove = cifprove.Substring(2)

                        End If

                    End If


                    Dim reten As String = ""

                    'Comprobar letra retencion según el concepto del pago

                    Dim reteconcepto As String = ""


                    ' A null or missing tipo leaves the concept empty, which sends control to the
                    ' negative-base test.
                    If IsDBNull(tabla.Rows(i)("tipo")) = False Then reteconcepto = CStr(tabla.Rows(i)("tipo"))


                    If reteconcepto = "" Then
                        ' Q gets "D" only when tipo is empty and the base is negative; for any
                        ' other tipo, including E, x, N and I, the branches assign nothing and Q
                        ' stays empty.
                        If (tabla.Rows(i)("base")) < 0 Then
                            reten = "D"
                        End If

                    Else
                        Select Case reteconcepto
                            Case "E" 'Rendimiento actividades economicas
                            Case "x"
                            Case "N"
                            Case "I"

                        End Select
                    End If

                    .Range("A" & colum).Value = totvt


                    .Range("B" & colum).Value = numfac
                    ' Both the entry date and the invoice date come from the same fecha field,
                    ' written as short-date text in the current culture.
                    .Range("C" & colum).Value = CDate(tabla.Rows(i)("fecha")).ToShortDateString
                    .Range("C" & colum).HorizontalAlignment = Constants.xlLeft

                    .Range("D" & colum).Value = CDate(tabla.Rows(i)("fecha")).ToShortDateString
                    .Range("D" & colum).HorizontalAlignment = Constants.xlLeft


                    .Range("E" & colum).Value = pais
                    .Range("F" & colum).Value = cifprove
                    .Range("G" & colum).Value = tabla.Rows(i)("proveedor")
                    .Range("H" & colum).Value = tabla.Rows(i)("cp")

                    ' The concept is cut to its first 30 characters.
                    .Range("I" & colum).Value = Left(tabla.Rows(i)("concepto").ToString, 30)

                    .Range("J" & colum).Value = columna1Value
                    .Range("J" & colum).NumberFormat = "###0.00"
                    .Range("K" & colum).Value = tabla.Rows(i)("tipoiva")
                    .Range("K" & colum).NumberFormat = "###0.00"
                    ' P holds the withholding rate of the first line only; later lines of the same
                    ' invoice do not change it.
                    .Range("P" & colum).Value = tabla.Rows(i)("tiporet")
                    .Range("P" & colum).NumberFormat = "###0.00"
                    .Range("Q" & colum).Value = reten

                    .Range("R" & colum).Value = columna2Value
                    .Range("R" & colum).NumberFormat = "###0.00"
                    .Range("U" & colum).Value = columna3Value
                    .Range("U" & colum).NumberFormat = "###0.00"
                    .Range("W" & colum).Value = tabla.Rows(i)("cuentaBi")
                    .Range("Z" & colum).Value = modContabilidad.formatoCuentaContable("472")
                    ' The withholding account 4751 is written only for a positive withholding
                    ' rate, otherwise AC stays empty.
                    If tabla.Rows(i)("tiporet") > 0 Then .Range("AC" & colum).Value = modContabilidad.formatoCuentaContable("4751")
                    .Range("AD" & colum).Value = tabla.Rows(i)("cuentaProveedor")

                    ' AE combines "S/Fra. ", the invoice number and the supplier name, such as
                    ' "S/Fra. A-12 Suministros".
                    .Range("AE" & colum).Value = ("S/Fra. " & numfac & " " & tabla.Rows(i)("proveedor"))
                    .Range("AF" & colum).Value = tabla.Rows(i)("proveedor")

                    totvt = totvt + 1
                End If

                ' The total accumulates base plus VAT minus the negated withholding over all lines
                ' of the invoice and is rewritten on each line, so the last line leaves the full
                ' sum; base 100, VAT 21 and coutaret -15 give 106.
                totalvent = totalvent + columna1Value + columna2Value - columna3Value
                .Range("V" & colum).Value = totalvent
                .Range("V" & colum).NumberFormat = "###0.00"
            End With

            ' Actualizar la barra de progreso
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)

        Next

        '********************************************************************

        ' Guardamos el libro de Excel con el nombre deseado
        LIBROEXCEL.SaveAs(ruta & "\" & fechaactualNombre & "_rebicidas", XlFileFormat.xlWorkbookNormal)
        Finally
        ' The workbook is closed without prompting to save; on success it has just been saved.
        If LIBROEXCEL IsNot Nothing Then LIBROEXCEL.Close(False)

        ' Quit runs even when saving failed, so no Excel process is left open by this export.
        OBJEXCEL.Quit()
        ' Releasing in the order sheet, workbook, application, then forcing collection and waiting
        ' for finalizers, drops the remaining runtime wrappers so the Excel process can end.
        If oSheet IsNot Nothing Then Marshal.ReleaseComObject(oSheet)
        If LIBROEXCEL IsNot Nothing Then Marshal.ReleaseComObject(LIBROEXCEL)
        Marshal.ReleaseComObject(OBJEXCEL)
        oSheet = Nothing
        LIBROEXCEL = Nothing
        OBJEXCEL = Nothing

        GC.Collect()
        GC.WaitForPendingFinalizers()
        End Try

        ' This line sits after the Try block, so Explorer opens the folder only when the export
        ' finished without an exception.
        System.Diagnostics.Process.Start("explorer.exe", ruta)

    End Sub

End Module
