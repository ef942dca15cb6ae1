' Stores parts in the product table, exports delivery notes to an Excel cost sheet, reads prices
' typed into that sheet back into the database, and builds invoice reports that are exported to
' PDF or printed. exportarAlbaranesExcel and importarExcelAlbaranes form a round trip. The export
' writes title rows "ALBARAN Nº n FECHA d" and fills zero-cost cells in yellow. The import finds
' those titles with a regex and those cells by fill color, so the texts, colors and row layout of
' the two must stay matched. documentoFactura builds the report used by both facturaPdf and
' imprimirFactura, and both close it after use. SQL text is built by concatenation, with quotes
' and backslashes doubled in user text.
Imports Microsoft.Office.Interop.Excel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Module modDrarinor
    ''' <summary>
    ''' Created once when the module loads. imprimirFactura reads its PrinterName to choose the
    ''' target printer.
    ''' </summary>
    Dim impresorapredeterminada As Printing.PrinterSettings = New Printing.PrinterSettings

    ''' <summary>
    ''' Inserts a product when idPieza is 0 and otherwise updates the row with that id, then returns
    ''' the id. No return type is declared, so the result comes back as Object. tipoIva stays
    ''' "GENERAL" unless the concept is confirmed, in which case ivaTipo resolves it from iva and
    ''' today's date. On update, the price date moves only when origen is "albaran".
    ''' </summary>
    Friend Function guardarPieza(ByVal idPieza As Integer, ByVal concepto As String, ByVal precio As String, ByVal iva As String, ByVal conceptoConfirmado As Boolean, origen As String)
        Dim fechaActual As Date = Date.Now
        Dim tipoIva As String = "GENERAL"

        If conceptoConfirmado Then
            tipoIva = ivaTipo(iva, formatoFechaDb(fechaActual))
        End If

        ' Backslashes and single quotes are doubled so the values can sit inside single-quoted SQL
        ' literals. The escaped concept is also used in the lookup at 23, so it compares against
        ' the text as it was stored.
        concepto = Replace(Replace(concepto, "\", "\\"), "'", "''")
        precio = Replace(Replace(precio, "\", "\\"), "'", "''")

        If idPieza = 0 Then
            ' New rows are given type 'Material' and unit 'Uds.'. The Boolean is concatenated as
            ' the word True or False, and sincronizado is set to the current timestamp.
            execSql("INSERT INTO alm_productos ( concepto, tipo, unidad, precio, fechaPrecio, tipoiva, conceptoConfirmado, sincronizado) VALUES ('" & concepto & "',  'Material', 'Uds.', '" & precio & "', '" & formatoFechaDb(fechaActual) & "', '" & tipoIva & "', " & conceptoConfirmado & ", '" & formatoFechaHoraDb(Date.Now) & "')", bdEmpresaServer)
            ' The new id is taken as the highest id among products with this exact concept, and
            ' the later assignment replaces the 0 that was passed in.
            idPieza = consultar("SELECT MAX(id) id FROM alm_productos WHERE concepto='" & concepto & "'", bdEmpresaServer).Rows(0)("id")
        Else
            Dim codFechaPrecio As String = ""
            ' The fragment carries its own trailing comma, so the UPDATE stays valid whether it
            ' holds the clause or is empty. Other origins change the price but keep the old
            ' fechaPrecio.
            If origen = "albaran" Then
                codFechaPrecio = " fechaPrecio='" & formatoFechaDb(fechaActual) & "',"
            End If
            ' An unconfirmed concept writes tipoiva back to "GENERAL", overwriting whatever rate
            ' the product had before.
            execSql("UPDATE alm_productos SET concepto='" & concepto & "',  precio='" & precio & "', " & codFechaPrecio & " tipoiva='" & tipoIva & "', conceptoConfirmado=" & conceptoConfirmado & ",  sincronizado='" & formatoFechaHoraDb(Date.Now) & "' WHERE id=" & idPieza, bdEmpresaServer)
        End If
        Return idPieza
    End Function

    ''' <summary>
    ''' Builds a new workbook from the delivery notes listed in lvListado. Rows 1 to 3 are headers.
    ''' Each note then gets a title row, an order row and one row per piece, with Excel formulas for
    ''' the costs. A totals row follows, and the sheet is protected and shown to the user. Progress
    ''' is reported once per note through the BackgroundWorker.
    ''' </summary>
    Friend Sub exportarAlbaranesExcel(ByVal bgwExportarExcel As System.ComponentModel.BackgroundWorker, ByVal ruta As String, ByVal lvListado As ListView, ByVal fechaInicio As String, ByVal fechaFin As String)
        ' Created outside the Try so the Catch can quit and release this Excel instance before
        ' rethrowing. On success Excel is left running and visible so the user can work with the
        ' sheet.
        Dim xlApp As New Application()
        Try
        ' Suppresses Excel's own prompts while the sheet is being built.
        xlApp.DisplayAlerts = False
        Dim xlWorkBook As Workbook = xlApp.Workbooks.Add()
        Dim xlWorkSheet As Worksheet = CType(xlWorkBook.Sheets(1), Worksheet)
        ' Whole-sheet defaults. Column A is widened to 45 further down.
        xlWorkSheet.Cells.Font.Name = "Calibri"
        xlWorkSheet.Cells.Font.Size = 9
        xlWorkSheet.Cells.ColumnWidth = 12
        Dim fila As Integer = 1
        ' Row 1 holds a bold title merged across columns A to J.
        Dim rango As Range = xlWorkSheet.Range("A" & fila & ":J" & fila)
        rango.Merge(True)
        rango.Value = "REBARBA"
        rango.Font.Bold = True
        rango.Font.Size = 12
        rango.HorizontalAlignment = Constants.xlCenter

        ' Row 2, cell A holds "DEL start AL end". importarExcelAlbaranes rebuilds its date range
        ' from this cell by removing "DEL " and " AL" and splitting on spaces, so neither date may
        ' contain a space.
        fila += 1
        rango = xlWorkSheet.Range("A" & fila)
        rango.Value = "DEL " & fechaInicio & " AL " & fechaFin
        rango.Merge(True)
        rango.Font.Bold = True
        rango.ColumnWidth = 45
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)

        ' Rows 2 and 3 split the sheet into three column groups. B:D holds piece cost, E:G holds
        ' labour hours and their cost, and H:J compares per-unit cost. These ranges get medium
        ' borders at the end.
        rango = xlWorkSheet.Range("B" & fila & ":D" & fila)
        rango.Value = "Dpto. Cliente"
        rango.Font.Bold = True
        rango.Merge(True)
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)

        rango = xlWorkSheet.Range("E" & fila & ":G" & fila)
        rango.Value = "EJECUCIÓN TALLER EJEMPLO, S.L."
        rango.Font.Bold = True
        rango.Merge(True)
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)


        rango = xlWorkSheet.Range("H" & fila & ":J" & fila)
        rango.Value = ""
        rango.Font.Bold = True
        rango.Merge(True)
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)

        ' Row 3 holds the column captions. Data rows begin at row 4, which the importer's loop
        ' also assumes.
        fila += 1

        rango = xlWorkSheet.Range("A" & fila)
        rango.Value = "PIEZA"
        rango.Font.Bold = True
        rango.Merge(True)
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
        rango = xlWorkSheet.Range("B" & fila)
        rango.Value = "Nº piezas"
        rango.Font.Bold = True
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
        rango = xlWorkSheet.Range("C" & fila)
        rango.Value = "Coste/ud."
        rango.Font.Bold = True
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
        rango = xlWorkSheet.Range("D" & fila)
        rango.Value = "Total Coste"
        rango.Font.Bold = True
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
        rango = xlWorkSheet.Range("E" & fila)
        rango.Value = "Nº Horas"
        rango.Font.Bold = True
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
        rango = xlWorkSheet.Range("F" & fila)
        rango.Value = "Precio Hora"
        rango.Font.Bold = True
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
        rango = xlWorkSheet.Range("G" & fila)
        rango.Value = "Total €"
        rango.Font.Bold = True
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
        rango = xlWorkSheet.Range("H" & fila)
        rango.Value = "Coste/ud"
        rango.Font.Bold = True
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
        rango = xlWorkSheet.Range("I" & fila)
        rango.Value = "Total coste"
        rango.Font.Bold = True
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
        rango = xlWorkSheet.Range("J" & fila)
        rango.Value = "Dif. coste"
        rango.Font.Bold = True
        rango.HorizontalAlignment = Constants.xlCenter
        rango.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)

        ' Always 4 here; it is the first row covered by the SUM formulas in the totals row.
        Dim itemInicio As Integer = fila + 1

        For i As Integer = 0 To lvListado.Items.Count - 1
            ' Column layout of the list: Text is the note id (implicitly converted to Integer),
            ' subitem 1 is the date, subitem 2 is the number and subitem 7 is the order number. A
            ' non-numeric id throws and ends up in the Catch.
            Dim idAlbaran As Integer = lvListado.Items(i).Text
            Dim fechaAlbaran As String = lvListado.Items(i).SubItems(1).Text
            Dim numeroAlbaran As String = lvListado.Items(i).SubItems(2).Text
            Dim numeroPedido As String = lvListado.Items(i).SubItems(7).Text

            fila += 1
            ' Remembers the first row of this note's block for the medium border drawn around it
            ' after its pieces.
            Dim InicioAlbaran As Integer = fila

            rango = xlWorkSheet.Range("A" & fila)
            ' This text must match the importer's pattern "ALBARAN Nº (\d+) FECHA dd/dd/dddd". A
            ' number with non-digits is not recognised on import, so its piece rows would be
            ' attributed to the previous note.
            rango.Value = "ALBARAN Nº " & numeroAlbaran & " FECHA " & fechaAlbaran
            rango.Font.Bold = True
            rango.Interior.Color = Drawing.ColorTranslator.ToOle(Drawing.Color.GreenYellow)

            rango = xlWorkSheet.Range("B" & fila & ":D" & fila)
            rango.Value = ""
            rango.Merge(True)
            rango = xlWorkSheet.Range("E" & fila & ":G" & fila)
            rango.Value = ""
            rango.Merge(True)
            rango = xlWorkSheet.Range("H" & fila & ":J" & fila)
            rango.Value = ""
            rango.Merge(True)

            fila += 1

            ' The importer skips rows whose A cell starts with "PEDIDO Nº", so this prefix must
            ' stay as written.
            rango = xlWorkSheet.Range("A" & fila)
            rango.Value = "PEDIDO Nº " & numeroPedido
            rango.Font.Bold = True
            rango.Interior.Color = Drawing.ColorTranslator.ToOle(Drawing.Color.LightBlue)

            rango = xlWorkSheet.Range("B" & fila & ":D" & fila)
            rango.Value = ""
            rango.Merge(True)
            rango = xlWorkSheet.Range("E" & fila & ":G" & fila)
            rango.Value = ""
            rango.Merge(True)
            rango = xlWorkSheet.Range("H" & fila & ":J" & fila)
            rango.Value = ""
            rango.Merge(True)

            ' Returns one row per piece line of the note. Hours are scaled from the work-part line
            ' by quantity. Example: a part line of 10 hours for 5 pieces, with 2 delivered, gives
            ' (10/5)*2 = 4 hours. The inner joins to the work part and the worker drop piece lines
            ' that lack either, despite the left joins before them.
            Dim dtPiezas As Data.DataTable = consultar("SELECT alm_productos.concepto, ing_albaranespartidasPiezas.cantidad, alm_productos.precio costeUds, ((ing_partestrabajopiezas.total/ing_partestrabajopiezas.cantidad)*ing_albaranespartidasPiezas.cantidad) cantidadHoras, " &
                                                 "rrhh_obreros.precioServicio " &
                                                 "FROM ing_albaranespartidasPiezas " &
                                                 "LEFT JOIN ing_partestrabajopiezas ON ing_albaranespartidasPiezas.idPartidaParte=ing_partestrabajopiezas.id " &
                                                 "LEFT JOIN alm_productos ON ing_albaranespartidasPiezas.idproducto=alm_productos.id " &
                                                 "JOIN ing_partestrabajo ON ing_partestrabajopiezas.idParte=ing_partestrabajo.id " &
                                                 "JOIN rrhh_obreros ON ing_partestrabajo.idobrero=rrhh_obreros.id " &
                                                 "WHERE ing_albaranespartidasPiezas.idalbaran=" & idAlbaran & "", bdEmpresaServer)

            For dt As Integer = 0 To dtPiezas.Rows.Count - 1
                fila += 1
                xlWorkSheet.Range("A" & fila).Value = (dtPiezas.Rows(dt)("concepto"))
                xlWorkSheet.Range("B" & fila).Value = (dtPiezas.Rows(dt)("cantidad"))
                xlWorkSheet.Range("B" & fila).NumberFormat = "###0.00"

                rango = xlWorkSheet.Range("C" & fila)

                ' A zero unit cost leaves C empty, fills it yellow and unlocks it. After Protect
                ' at 269, these are the cells the user can type into, and the importer reads back
                ' cells that carry this yellow.
                If Not dtPiezas.Rows(dt)("costeUds") = 0 Then
                    rango.Value = (dtPiezas.Rows(dt)("costeUds"))
                Else
                    rango.Interior.Color = Drawing.ColorTranslator.ToOle(Drawing.Color.Yellow)
                    rango.Locked = False
                End If
                rango.NumberFormat = "###0.00"
                rango = Nothing

                ' D = pieces × unit cost.
                xlWorkSheet.Range("D" & fila).Value = ("=B" & fila & "*C" & fila)
                xlWorkSheet.Range("D" & fila).NumberFormat = "###0.00"

                xlWorkSheet.Range("E" & fila).Value = (dtPiezas.Rows(dt)("cantidadHoras"))
                xlWorkSheet.Range("E" & fila).NumberFormat = "###0.00"

                xlWorkSheet.Range("F" & fila).Value = (dtPiezas.Rows(dt)("precioServicio"))
                xlWorkSheet.Range("F" & fila).NumberFormat = "###0.00"

                ' G = hours × hourly price, the labour cost of the line.
                xlWorkSheet.Range("G" & fila).Value = ("=E" & fila & "*F" & fila)
                xlWorkSheet.Range("G" & fila).NumberFormat = "###0.00"

                xlWorkSheet.Range("H" & fila).Value = ("=G" & fila & "/B" & fila)
                xlWorkSheet.Range("H" & fila).NumberFormat = "###0.00"

                xlWorkSheet.Range("I" & fila).Value = ("=B" & fila & "*H" & fila)
                xlWorkSheet.Range("I" & fila).NumberFormat = "###0.00"

                xlWorkSheet.Range("J" & fila).Value = ("=D" & fila & "-I" & fila)
                xlWorkSheet.Range("J" & fila).NumberFormat = "###0.00"
            Next
            xlWorkSheet.Range("A" & InicioAlbaran & ":J" & fila).BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
            ' Reports the zero-based list index. The worker must have WorkerReportsProgress
            ' enabled, or this call throws.
            bgwExportarExcel.ReportProgress(i)
        Next

        ' Last data row. With an empty list it is 3, so the sums cover only the header area and
        ' give 0.
        Dim itemFin As Integer = fila

        ' Totals row directly below the data. C, F and H are per-unit values and are not summed.
        ' Title and order rows have empty B:J cells, so they add nothing to the SUMs.
        fila += 1
        Dim rAR As Microsoft.Office.Interop.Excel.Range = xlWorkSheet.Range("B" & fila)
        rAR.Value = "=SUM(B" & itemInicio & ":B" & itemFin & ")"
        rAr.NumberFormat = "###0.00"
        rAr.Font.Bold = True
        rAR = Nothing
        rAr = xlWorkSheet.Range("D" & fila)
        rAr.Value = "=SUM(D" & itemInicio & ":D" & itemFin & ")"
        rAr.NumberFormat = "###0.00"
        rAr.Font.Bold = True
        rAR = Nothing
        rAr = xlWorkSheet.Range("E" & fila)
        rAr.Value = "=SUM(E" & itemInicio & ":E" & itemFin & ")"
        rAr.NumberFormat = "###0.00"
        rAr.Font.Bold = True
        rAR = Nothing
        rAr = xlWorkSheet.Range("G" & fila)
        rAr.Value = "=SUM(G" & itemInicio & ":G" & itemFin & ")"
        rAr.NumberFormat = "###0.00"
        rAr.Font.Bold = True
        rAR = Nothing
        rAr = xlWorkSheet.Range("I" & fila)
        rAr.Value = "=SUM(I" & itemInicio & ":I" & itemFin & ")"
        rAr.NumberFormat = "###0.00"
        rAr.Font.Bold = True
        rAR = Nothing
        rAr = xlWorkSheet.Range("J" & fila)
        rAr.Value = "=SUM(J" & itemInicio & ":J" & itemFin & ")"
        rAr.NumberFormat = "###0.00"
        rAr.Font.Bold = True
        rAR = Nothing


        ' The borders start at row 2, so each group frame covers its captions, the data and the
        ' totals.
        xlWorkSheet.Range("B2:D" & fila).BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
        xlWorkSheet.Range("E2:G" & fila).BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)



        ' Protects the sheet with the active user's "clave" value. Only the cells unlocked at 199
        ' remain editable.
        xlWorkSheet.Protect(RWUSUARIOACTIVO("clave"))
        ' The workbook is displayed, not saved here. Saving is left to the user in Excel.
        xlApp.Visible = True

        ' Releases the worksheet's COM reference, and the forced collection then finalizes any
        ' remaining runtime-callable wrappers.
        Marshal.ReleaseComObject(xlWorkSheet)
        xlWorkSheet = Nothing

        GC.Collect()
        GC.WaitForPendingFinalizers()
        Catch
            ' Quits and releases Excel, then rethrows the original exception so the caller's
            ' worker sees the failure.
            xlApp.Quit()
            Marshal.ReleaseComObject(xlApp)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Reads a sheet in the layout written by exportarAlbaranesExcel. It walks rows from 4
    ''' downward, remembers the current note from its title row, and writes yellow-cell prices to
    ''' the product and to matching note lines. Afterwards it recomputes totals for every note still
    ''' 'PTE DE FACTURAR' in the sheet's date range and moves those notes to 'PREPARADO FACTURAR'.
    ''' </summary>
    Friend Sub importarExcelAlbaranes(ByVal xlWorkSheet As Worksheet, ByVal bgwImportarExcel As System.ComponentModel.BackgroundWorker)
        Dim rangoCeldasActivo As Range

        rangoCeldasActivo = xlWorkSheet.UsedRange

        ' Group 1 captures the digits of the note number and group 2 a dd/dd/dddd date. The
        ' pattern is not anchored, so it matches anywhere in the cell text.
        Dim patron As String = "ALBARAN Nº (\d+) FECHA (\d{2}/\d{2}/\d{4})"

        Dim regexAlbaran As New Regex(patron)

        Dim lecturaNumeroAlbaran As String = ""
        Dim lecturaFechaAlbaran As String = ""

        ' Example: "DEL d1 AL d2" becomes "d1 d2", which splits into two dates. CDate parses them
        ' with the current culture.
        Dim fechas As String() = CType(xlWorkSheet.Range("A2").Value, String).Replace("DEL ", "").Replace(" AL", "").Split(" ")
        Dim fechaInicio As String = formatoFechaDb(CDate(fechas(0)))
        Dim fechafin As String = formatoFechaDb(CDate(fechas(1)))
        With rangoCeldasActivo
            ' The totals row has an empty A cell, so the loop stops there through the check below
            ' and never processes it as a piece.
            For fila As Integer = 4 To .Rows.Count
                With xlWorkSheet
                    If IsNothing(.Range("A" & fila).Value) Then
                        Exit For
                    End If

                    ' A title row only updates the current note number and database-format date.
                    ' It writes nothing itself.
                    Dim coincidencia As Match = regexAlbaran.Match(.Range("A" & fila).Value.ToString())
                    If coincidencia.Success Then
                        lecturaNumeroAlbaran = (coincidencia.Groups(1).Value)
                        lecturaFechaAlbaran = formatoFechaDb(coincidencia.Groups(2).Value)
                    Else
                        ' Skips rows that appear before the first title row, as well as order
                        ' rows.
                        If lecturaNumeroAlbaran = "" OrElse .Range("A" & fila).Value.ToString().StartsWith("PEDIDO Nº") Then
                            Continue For
                        End If

                        ' Both values use Excel's BGR encoding. RGB(255,255,0) and
                        ' ColorTranslator.ToOle of Yellow are both 65535, so cells filled at 198
                        ' compare equal. Pieces exported with a nonzero cost are not yellow and
                        ' are ignored.
                        Dim colorRelleno As Long = .Range("C" & fila).Interior.Color
                        Dim colorAmarillo As Long = RGB(255, 255, 0)


                        If colorRelleno = colorAmarillo Then
                            Dim nombrePieza As String = CType(.Range("A" & fila).Value, String)
                            ' An empty cell reads as Nothing, which converts to 0. A yellow price
                            ' left blank is therefore written as 0.
                            Dim cantidadPieza As Double = CType(.Range("B" & fila).Value, Double)
                            Dim precioPieza As Double = CType(.Range("C" & fila).Value, Double)

                            ' No discount is applied, so subtotal and total are the same product.
                            ' Example: 3 × 2.5 = 7.5.
                            Dim subtotal As Double = cantidadPieza * precioPieza
                            Dim totalPieza As Double = subtotal

                            nombrePieza = Replace(Replace(nombrePieza, "\", "\\"), "'", "''")

                            ' Matches products by concept text rather than by id, so every product
                            ' with that name gets the new price.
                            execSql("UPDATE alm_productos SET precio='" & formatoDecimalDb(precioPieza) & "' WHERE concepto='" & nombrePieza & "'", bdEmpresaServer)

                            ' Updates lines of the note with this date and number whose product
                            ' has this concept. The IVA amount is total × rate / 100. Example:
                            ' total 10 at rate 21 gives 2.1.
                            execSql("UPDATE ing_albaranespartidasPiezas JOIN ing_albaranesPiezas ON ing_albaranespartidasPiezas.idalbaran=ing_albaranesPiezas.id JOIN alm_productos ON ing_albaranespartidasPiezas.idproducto=alm_productos.id SET ing_albaranespartidasPiezas.precio='" & formatoDecimalDb(precioPieza) & "', ing_albaranespartidasPiezas.subtotal='" & formatoDecimalDb(subtotal) & "', ing_albaranespartidasPiezas.total='" & formatoDecimalDb(totalPieza) & "',  ing_albaranespartidasPiezas.cuotaiva=(('" & formatoDecimalDb(totalPieza) & "'*ing_albaranespartidasPiezas.iva)/100) WHERE ing_albaranesPiezas.fecha='" & lecturaFechaAlbaran & "' AND ing_albaranesPiezas.numero='" & lecturaNumeroAlbaran & "' And alm_productos.concepto='" & nombrePieza & "'", bdEmpresaServer)
                        End If
                    End If
                End With
                ' Reports the sheet row number as progress, not a percentage.
                bgwImportarExcel.ReportProgress(fila)
            Next
        End With

        ' Selects every pending note in the date range, not just the ones in the sheet. Notes
        ' without lines drop out of the inner join and are left unchanged.
        Dim dtTotalesAlbaranes As Data.DataTable = consultar("SELECT ing_albaranesPiezas.id, SUM(ing_albaranespartidasPiezas.total) baseImponible, SUM(ing_albaranespartidasPiezas.cuotaiva) cuotaIva FROM ing_albaranesPiezas JOIN ing_albaranespartidasPiezas ON ing_albaranesPiezas.id=ing_albaranespartidasPiezas.idalbaran WHERE ing_albaranesPiezas.estado='PTE DE FACTURAR' AND ing_albaranesPiezas.fecha BETWEEN '" & fechaInicio & "' AND '" & fechafin & "' GROUP BY ing_albaranesPiezas.id", bdEmpresaServer)

        For i As Integer = 0 To dtTotalesAlbaranes.Rows.Count - 1
            Dim idAlbaran As Integer = dtTotalesAlbaranes.Rows(i)("id")
            Dim baseImponible As Double = dtTotalesAlbaranes.Rows(i)("baseImponible")
            Dim cuotaIva As Double = dtTotalesAlbaranes.Rows(i)("cuotaIva")
            ' Example: base 100 plus IVA amount 21 stores a total of 121, and the state changes
            ' even if no price for that note was edited.
            Dim total As Double = baseImponible + cuotaIva

            execSql("UPDATE ing_albaranesPiezas SET base='" & formatoDecimalDb(baseImponible) & "', iva='" & formatoDecimalDb(cuotaIva) & "', total='" & formatoDecimalDb(total) & "', estado='PREPARADO FACTURAR' WHERE id=" & idAlbaran & "", bdEmpresaServer)
        Next
    End Sub

    ''' <summary>
    ''' accion "Guardar" exports the invoice PDF to ruta. "Abrir" exports it to the temp folder and
    ''' opens it with the shell. Other values export nothing. The Finally closes the report
    ''' whichever branch runs.
    ''' </summary>
    Friend Sub facturaPdf(ByVal idfactura As Integer, ByVal ruta As String, ByVal accion As String, titulosAlbaran As Boolean)
        Dim DiscoDestino As New InformesCrystal.DiskFileDestinationOptions()
        Dim formatorichtext As New InformesCrystal.PdfRtfWordFormatOptions()

        ' Built before the Try, so an exception inside documentoFactura leaves no report for the
        ' Finally to close.
        Dim doc = documentoFactura(idfactura, titulosAlbaran)

        Try
        Select Case accion
            Case "Guardar"
                DiscoDestino.DiskFileName = ruta
                With doc.ExportOptions
                    .DestinationOptions = DiscoDestino
                    .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                    .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                End With
                doc.Export()
            Case "Abrir"
                ' Opening always writes into the temp folder and keeps only the file name of ruta,
                ' or uses "informe.pdf" when ruta is empty.
                If ruta = "" Then
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\informe.pdf"
                Else
                    ruta = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & IO.Path.GetFileName(ruta)
                End If

                ' An export failure is taken to mean the previous PDF is still open and locked. A
                ' notice is shown and the Sub exits; the outer Finally still closes the report.
                Try
                    Dim documento As String = ruta
                    DiscoDestino.DiskFileName = documento
                    With doc.ExportOptions
                        .DestinationOptions = DiscoDestino
                        .ExportFormatType = InformesCrystal.ExportFormatType.PortableDocFormat
                        .ExportDestinationType = InformesCrystal.ExportDestinationType.DiskFile
                    End With
                    doc.Export()
                Catch ex As Exception
                    MsgBox("Cierre el documento anteriormente abierto, para poder abrir este", MsgBoxStyle.Information, "Aviso")
                    Exit Sub
                End Try

                ' UseShellExecute hands the PDF to whatever program the system associates with
                ' that file type.
                Dim procInforme As Process = New Process()
                With procInforme.StartInfo
                    .CreateNoWindow = False
                    .FileName = ruta
                    .UseShellExecute = True
                End With
                procInforme.Start()
        End Select
        Finally
        doc.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the company, the invoice with its activity's numbering settings, the invoice lines and
    ''' the client. It can fold lines into one row per delivery note, picks a report template from
    ''' the company's modeloFactura, and fills the template's parameters. These cover header and
    ''' client text, up to four tax groups, payment lines and the legend. The report is returned
    ''' late-bound, and the caller must close it.
    ''' </summary>
    Private Function documentoFactura(idfactura As Integer, titulosAlbaran As Boolean)
        Dim dtEmpresas As Data.DataTable = consultar("SELECT * FROM empresas WHERE id=" & IDEMPRESAACTIVA, bdComunServer)
        Dim drEmpresa = dtEmpresas.Rows(0)
        ' The activity table lives in the common database, whose name is USUARIOSERVIDOR followed
        ' by "_god_comun", so the join crosses databases.
        Dim dtFacturas As Data.DataTable = consultar("SELECT ing_facturasPiezas.*, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.digitosNumFactura, " & USUARIOSERVIDOR & "_god_comun.empresa_actividades.seriefactura FROM ing_facturasPiezas JOIN " & USUARIOSERVIDOR & "_god_comun.empresa_actividades ON ing_facturasPiezas.idactividad=" & USUARIOSERVIDOR & "_god_comun.empresa_actividades.id WHERE ing_facturasPiezas.id=" & idfactura, bdEmpresaServer)
        Dim drFactura As Data.DataRow = dtFacturas.Rows(0)
        ' Ordering by orden matters, because the grouping below depends on header lines preceding
        ' their detail lines.
        Dim dtFacturasPartidas As Data.DataTable = consultar("SELECT * FROM ing_facturaspartidasPiezas WHERE idfactura=" & drFactura("id") & "  ORDER BY orden", bdEmpresaServer)

        If titulosAlbaran Then
            ' Same column set as the invoice lines, so the report can bind to either table.
            Dim dtTitulo = New Data.DataTable("registros")
            Dim linea As DataColumn = New DataColumn("id")
            linea.DataType = System.Type.GetType("System.Int32")
            dtTitulo.Columns.Add(linea)
            linea = New DataColumn("idfactura")
            linea.DataType = System.Type.GetType("System.Int32")
            dtTitulo.Columns.Add(linea)
            linea = New DataColumn("concepto")
            linea.DataType = System.Type.GetType("System.String")
            dtTitulo.Columns.Add(linea)
            linea = New DataColumn("cantidad")
            linea.DataType = System.Type.GetType("System.Decimal")
            dtTitulo.Columns.Add(linea)
            linea = New DataColumn("precio")
            linea.DataType = System.Type.GetType("System.Decimal")
            dtTitulo.Columns.Add(linea)
            linea = New DataColumn("subtotal")
            linea.DataType = System.Type.GetType("System.Decimal")
            dtTitulo.Columns.Add(linea)
            linea = New DataColumn("dto")
            linea.DataType = System.Type.GetType("System.Decimal")
            dtTitulo.Columns.Add(linea)
            linea = New DataColumn("total")
            linea.DataType = System.Type.GetType("System.Decimal")
            dtTitulo.Columns.Add(linea)
            linea = New DataColumn("iva")
            linea.DataType = System.Type.GetType("System.Decimal")
            dtTitulo.Columns.Add(linea)
            linea = New DataColumn("cuotaiva")
            linea.DataType = System.Type.GetType("System.Decimal")
            dtTitulo.Columns.Add(linea)
            linea = New DataColumn("retencion")
            linea.DataType = System.Type.GetType("System.Decimal")
            dtTitulo.Columns.Add(linea)
            linea = New DataColumn("cuotaretencion")
            linea.DataType = System.Type.GetType("System.Decimal")
            dtTitulo.Columns.Add(linea)

            Dim fila = dtTitulo.NewRow()

            Dim ticket As String = ""
            Dim totalTicket As Double

            ' A line starting ">>> Albaran" closes the running group, which is emitted under the
            ' previous header with the accumulated total. Example: H1(0), a(10), b(5), H2(0), c(7)
            ' emits H1 = 15 and, at the last line, H2 = 7. A header's own total is added to the
            ' group before it. The emitted id comes from the current line, not from the header.
            For i As Integer = 0 To dtFacturasPartidas.Rows.Count - 1

                ' The last line is forced through this branch, so its total is added and the open
                ' group is emitted. A single-line invoice emits nothing.
                If Left(dtFacturasPartidas.Rows(i)("concepto"), 11) = ">>> Albaran" Or i = dtFacturasPartidas.Rows.Count - 1 Then

                    totalTicket += dtFacturasPartidas.Rows(i)("total")

                    If Not ticket = "" Then
                        fila = dtTitulo.NewRow
                        fila("id") = dtFacturasPartidas.Rows(i)("id")
                        fila("idfactura") = dtFacturasPartidas.Rows(i)("idfactura")
                        fila("concepto") = ticket
                        fila("cantidad") = 1
                        fila("precio") = totalTicket
                        fila("subtotal") = totalTicket
                        fila("dto") = 0
                        fila("total") = totalTicket
                        fila("iva") = 0
                        fila("cuotaiva") = 0
                        fila("retencion") = 0
                        fila("cuotaretencion") = 0
                        dtTitulo.Rows.Add(fila)
                    End If

                    ticket = dtFacturasPartidas.Rows(i)("concepto")
                    totalTicket = 0
                Else
                    totalTicket += dtFacturasPartidas.Rows(i)("total")
                End If
            Next

            ' From here on the report and everything below use the grouped rows in place of the
            ' real lines.
            dtFacturasPartidas = dtTitulo
        End If

        ' Client and activity rows. Rows(0) throws if either id has no match.
        Dim drCliente As Data.DataRow = consultar("SELECT * FROM ing_clientes WHERE id=" & drFactura("idcliente") & "", bdEmpresaServer).Rows(0)
        Dim drEmpresaActividades As Data.DataRow = consultar("SELECT * FROM empresa_actividades WHERE id= " & drFactura("idactividad") & "", bdComunServer).Rows(0)

        ' Empty parts are skipped. With placeholder values V, D, N, P and Q the result reads "V D,
        ' N PQ", because the door (puerta) is joined to the floor with no space.
        Dim viaEmpresa As String = ""
        If Not drEmpresa("via") = "" Then
            viaEmpresa &= drEmpresa("via")
        End If
        If Not drEmpresa("direccion") = "" Then
            viaEmpresa = (viaEmpresa & " " & drEmpresa("direccion")).ToString.Trim
        End If
        If Not drEmpresa("numero") = "" Then
            viaEmpresa &= ", " & drEmpresa("numero")
        End If
        If Not drEmpresa("escalera") = "" Then
            viaEmpresa &= " " & drEmpresa("escalera")
        End If
        If Not drEmpresa("piso") = "" Then
            viaEmpresa &= " " & drEmpresa("piso")
        End If
        If Not drEmpresa("puerta") = "" Then
            viaEmpresa &= "" & drEmpresa("puerta")
        End If
        ' Built as "postcode town (province) country", leaving out empty parts.
        Dim localidadEmpresa As String = ""
        If Not drEmpresa("codigopostal") = "" Then
            localidadEmpresa &= drEmpresa("codigopostal")
        End If
        If Not drEmpresa("poblacion") = "" Then
            localidadEmpresa &= " " & drEmpresa("poblacion")
        End If
        If Not drEmpresa("provincia") = "" Then
            localidadEmpresa &= " (" & drEmpresa("provincia") & ")"
        End If
        If Not drEmpresa("pais") = "" Then
            localidadEmpresa &= " " & drEmpresa("pais")
        End If
        ' Parts are chained with "- ", for example "Tefl.: t1- t2- Fax: f- Email: e".
        Dim contactoEmpresa As String = ""
        If Not drEmpresa("telefono") = "" Then
            contactoEmpresa &= "Tefl.: " & drEmpresa("telefono")
        End If
        If Not drEmpresa("telefono2") = "" Then
            contactoEmpresa &= "- " & drEmpresa("telefono2")
        End If
        If Not drEmpresa("fax") = "" Then
            contactoEmpresa &= "- Fax: " & drEmpresa("fax")
        End If
        If Not drEmpresa("email") = "" Then
            contactoEmpresa &= "- Email: " & drEmpresa("email")
        End If
        ' Registry details are added only when a registry province is set. Each filled field is
        ' appended with its own label.
        Dim registroEmpresa As String = ""
        If Not drEmpresa("provinciaregistro") = "" Then
            registroEmpresa &= drEmpresa("provinciaregistro")
            If Not drEmpresa("tomo") = "" Then
                registroEmpresa &= " - Tomo: " & drEmpresa("tomo")
            End If
            If Not drEmpresa("libro") = "" Then
                registroEmpresa &= " - Libro: " & drEmpresa("libro")
            End If
            If Not drEmpresa("seccion") = "" Then
                registroEmpresa &= " - Sección: " & drEmpresa("seccion")
            End If
            If Not drEmpresa("folio") = "" Then
                registroEmpresa &= " - Folio:  " & drEmpresa("folio")
            End If
            If Not drEmpresa("hoja") = "" Then
                registroEmpresa &= " - Hoja " & drEmpresa("hoja")
            End If
            If Not drEmpresa("inscripcion") = "" Then
                registroEmpresa &= " - Inscripción:  " & drEmpresa("inscripcion")
            End If
            Dim fechaRegistro As String = ""
            ' Unlike the other company fields, this one is checked for DBNull before it is
            ' converted to text.
            If Not IsDBNull(drEmpresa("fecharegistro")) Then
                fechaRegistro = drEmpresa("fecharegistro")
            End If
            If Not fechaRegistro = "" Then
                registroEmpresa &= " - con fecha:  " & fechaRegistro
            End If
        End If

        ' The industrial registry number is appended to the CIF when present. For active company
        ' id 50 the label word "Industrial" is replaced by "R.E.A.".
        Dim cifEmpresa As String = drEmpresa("cif")
        Dim numeroReaEmpresa As String = drEmpresa("reg_industrial")

        If Not drEmpresa("reg_industrial") = "" Then
            cifEmpresa &= " / Nº Registro Industrial: " & numeroReaEmpresa

            If IDEMPRESAACTIVA = 50 Then
                cifEmpresa = cifEmpresa.Replace("Industrial", "R.E.A.")
            End If
        End If
        ' An empty or unrecognised model leaves doc as Nothing, which falls through to the default
        ' template at 648.
        Dim modeloFactura As String = ""
        If Not IsDBNull(drEmpresa("modeloFactura")) Then
            modeloFactura = drEmpresa("modeloFactura")
        End If

        Dim doc = Nothing
        If Not modeloFactura = "" Then
            ' "Por defecto" passes the address as one string joined with " - ". Models 1 and 3
            ' pass address, town and contact as separate parameters. Model 4 also relabels the
            ' registry text in the CIF and sends the contact data as prmComunicacionEmpresa.
            Select Case modeloFactura
                Case "Por defecto"
                    doc = New rptFactura()
                    doc.SetDataSource(dtFacturasPartidas)
                    doc.SetParameterValue("img", obtenerLogo(drEmpresaActividades("id")))
                    doc.SetParameterValue("prmNombreEmpresa", drEmpresa("nombre") & " " & drEmpresa("apellido1") & " " & drEmpresa("apellido2"))
                    doc.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    doc.SetParameterValue("prmDireccionEmpresa", viaEmpresa & " - " & localidadEmpresa & " - " & contactoEmpresa)
                    doc.SetParameterValue("prmRegistro", registroEmpresa)
                Case "Personalizada 1"
                    doc = New rptFactura1()
                    doc.SetDataSource(dtFacturasPartidas)
                    doc.SetParameterValue("img", obtenerLogo(drEmpresaActividades("id")))
                    doc.SetParameterValue("prmNombreEmpresa", drEmpresa("nombre") & " " & drEmpresa("apellido1") & " " & drEmpresa("apellido2"))
                    doc.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    doc.SetParameterValue("prmDireccionEmpresa", viaEmpresa)
                    doc.SetParameterValue("prmPoblacionEmpresa", localidadEmpresa)
                    doc.SetParameterValue("prmContactoEmpresa", contactoEmpresa)
                    doc.SetParameterValue("prmRegistro", registroEmpresa)
                Case "Personalizada 2"
                    ' Model 2 blanks the name, CIF and address parameters and carries company text
                    ' in prmRegistro instead. Company 50 gets a variant template with the name and
                    ' prmRea. Company 52 gets nothing, and other companies get " | name - CIF"
                    ' followed by the registry text, if any.
                    Dim nombreEmpresa = (drEmpresa("nombre") & " " & drEmpresa("apellido1") & " " & drEmpresa("apellido2")).ToString.Trim

                    Select Case IDEMPRESAACTIVA
                        Case 50
                            doc = New rptFactura2_rod
                            doc.SetDataSource(dtFacturasPartidas)
                            registroEmpresa = nombreEmpresa
                            doc.SetParameterValue("prmRea", numeroReaEmpresa)
                        Case 52
                            doc = New rptFactura2
                            doc.SetDataSource(dtFacturasPartidas)
                            registroEmpresa = ""
                        Case Else
                            doc = New rptFactura2()
                            doc.SetDataSource(dtFacturasPartidas)
                            If Not registroEmpresa = "" Then
                                registroEmpresa = " | " & nombreEmpresa & " - " & cifEmpresa & registroEmpresa
                            End If
                    End Select

                    doc.SetParameterValue("prmNombreEmpresa", "")
                    doc.SetParameterValue("prmCifEmpresa", "")
                    doc.SetParameterValue("prmDireccionEmpresa", "")
                    doc.SetParameterValue("prmRegistro", registroEmpresa)
                Case "Personalizada 3"
                    doc = New rptFactura3()
                    doc.SetDataSource(dtFacturasPartidas)
                    doc.SetParameterValue("img", obtenerLogo(drEmpresaActividades("id")))
                    doc.SetParameterValue("prmNombreEmpresa", drEmpresa("nombre") & " " & drEmpresa("apellido1") & " " & drEmpresa("apellido2"))
                    doc.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    doc.SetParameterValue("prmDireccionEmpresa", viaEmpresa)
                    doc.SetParameterValue("prmPoblacionEmpresa", localidadEmpresa)
                    doc.SetParameterValue("prmContactoEmpresa", contactoEmpresa)
                    doc.SetParameterValue("prmRegistro", registroEmpresa)
                Case "Personalizada 4"
                    doc = New rptFactura4()
                    doc.SetDataSource(dtFacturasPartidas)
                    doc.SetParameterValue("img", obtenerLogo(drEmpresaActividades("id")))
                    doc.SetParameterValue("prmNombreEmpresa", drEmpresa("nombre") & " " & drEmpresa("apellido1") & " " & drEmpresa("apellido2"))
                    cifEmpresa = cifEmpresa.Replace("Nº Registro Industrial", "RGSEAA")
                    doc.SetParameterValue("prmCifEmpresa", cifEmpresa)
                    doc.SetParameterValue("prmDireccionEmpresa", viaEmpresa)
                    doc.SetParameterValue("prmPoblacionEmpresa", localidadEmpresa)
                    doc.SetParameterValue("prmComunicacionEmpresa", contactoEmpresa)
                    doc.SetParameterValue("prmRegistro", registroEmpresa)
            End Select
        End If
        ' Default template, used when no model matched.
        If doc Is Nothing Then
            doc = New rptFactura()
            doc.SetDataSource(dtFacturasPartidas)
            doc.SetParameterValue("img", obtenerLogo(drEmpresaActividades("id")))
            doc.SetParameterValue("prmNombreEmpresa", drEmpresa("nombre") & " " & drEmpresa("apellido1") & " " & drEmpresa("apellido2"))
            doc.SetParameterValue("prmCifEmpresa", cifEmpresa)
            doc.SetParameterValue("prmDireccionEmpresa", viaEmpresa & " - " & localidadEmpresa & " - " & contactoEmpresa)
            doc.SetParameterValue("prmRegistro", registroEmpresa)
        End If


        ' Numbers shorter than the activity's digit count are passed to formatoNumeroDigitos with
        ' that count.
        Dim numeroFactura As String = drFactura("numero")
        If drFactura("digitosNumFactura") > numeroFactura.Length Then
            numeroFactura = formatoNumeroDigitos(numeroFactura, drFactura("digitosNumFactura"))
        End If
        Dim seriefactura As String = drFactura("seriefactura")

        ' When the activity series ends in "_", the invoice's own serie goes before the number
        ' ("SN"). Otherwise, or when no series is set, it goes after it ("NS").
        If Not seriefactura = "" Then
            If seriefactura.Substring(seriefactura.Length - 1, 1) = "_" Then
                doc.SetParameterValue("prmNumero", drFactura("serie") & numeroFactura)
            Else
                doc.SetParameterValue("prmNumero", numeroFactura & drFactura("serie"))
            End If
        Else
            doc.SetParameterValue("prmNumero", numeroFactura & drFactura("serie"))
        End If

        doc.SetParameterValue("prmFecha", drFactura("fecha"))
        doc.SetParameterValue("prmNombreCliente", drCliente("nombre") & " " & drCliente("apellido1") & " " & drCliente("apellido2"))
        Dim direccionCliente As String = ""
        ' Client fields are checked for DBNull before use. Staircase gets the label "Esc:" and
        ' floor is preceded by " - ", which differs from the company format.
        If Not IsDBNull(drCliente("via")) Then
            If Not drCliente("via") = "" Then
                direccionCliente &= drCliente("via")
            End If
        End If
        If Not IsDBNull(drCliente("direccion")) Then
            If Not drCliente("direccion") = "" Then
                direccionCliente &= " " & drCliente("direccion")
            End If
        End If
        If Not IsDBNull(drCliente("numero")) Then
            If Not drCliente("numero") = "" Then
                direccionCliente &= ", " & drCliente("numero")
            End If
        End If
        If Not IsDBNull(drCliente("escalera")) Then
            If Not drCliente("escalera") = "" Then
                direccionCliente &= " Esc:" & drCliente("escalera")
            End If
        End If
        If Not IsDBNull(drCliente("piso")) Then
            If Not drCliente("piso") = "" Then
                direccionCliente &= " - " & drCliente("piso")
            End If
        End If
        If Not IsDBNull(drCliente("puerta")) Then
            If Not drCliente("puerta") = "" Then
                direccionCliente &= "" & drCliente("puerta")
            End If
        End If

        doc.SetParameterValue("prmDireccionCliente", direccionCliente)
        Dim provinciaCliente As String = ""
        If Not IsDBNull(drCliente("codigopostal")) Then
            If Not drCliente("codigopostal") = "" Then
                provinciaCliente = drCliente("codigopostal")
            End If
        End If
        If Not IsDBNull(drCliente("poblacion")) Then
            If Not drCliente("poblacion") = "" Then
                provinciaCliente &= " " & drCliente("poblacion")
            End If
        End If
        If Not IsDBNull(drCliente("provincia")) Then
            If Not drCliente("provincia") = "" Then
                provinciaCliente &= " (" & drCliente("provincia") & ")"
            End If
        End If
        If Not IsDBNull(drCliente("pais")) Then
            ' The country is shown only when it is set and is not "ESPAÑA".
            If Not drCliente("pais") = "" And Not drCliente("pais") = "ESPAÑA" Then
                provinciaCliente &= " " & drCliente("pais")
            End If
        End If

        doc.SetParameterValue("prmPoblacionCliente", provinciaCliente)
        doc.SetParameterValue("prmCifCliente", "CIF: " & drCliente("cif"))

        Dim ruta As String = ""
        ' "Ruta: " is added only when the client has a route; otherwise the parameter gets an
        ' empty string.
        If Not drCliente("ruta") = "" Then ruta = "Ruta: " & drCliente("ruta")
        doc.SetParameterValue("prmRuta", ruta)

        Dim obra As String = ""
        ' prmObra is always set to an empty string here.
        doc.SetParameterValue("prmObra", obra)

        Dim mencion As String = ""
        If Not IsDBNull(drFactura("exencionIva")) Then
            mencion &= drFactura("exencionIva")
        End If
        doc.SetParameterValue("prmMencion", mencion)

        ' Reads the stored invoice lines, not the grouped rows, so the tax breakdown stays
        ' accurate when titulosAlbaran is set. One row per IVA and retention pair, highest IVA
        ' first. Rows 0 to 3 feed slots 1 to 4, and further groups are not shown.
        Dim dtImpuestosFactura As Data.DataTable = consultar("SELECT Sum(total) AS SumaDetotal, iva, Sum(cuotaiva) AS SumaDecuotaiva, retencion, Sum(cuotaretencion) AS SumaDecuotaretencion, idfactura FROM ing_facturaspartidasPiezas  GROUP BY iva, retencion, idfactura HAVING idfactura=" & drFactura("id") & " ORDER BY iva DESC", bdEmpresaServer)

        ' ElementAtOrDefault gives Nothing past the last row, and indexing Nothing throws, so
        ' missing slots get 0. Example: rates 21 and 10 fill slots 1 and 2, and slots 3 and 4 show
        ' 0.
        Try
            doc.SetParameterValue("prmBase1", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(0)("SumaDetotal")))
        Catch ex As Exception
            doc.SetParameterValue("prmBase1", 0)
        End Try
        Try
            doc.SetParameterValue("prmTipoIva1", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(0)("iva")))
        Catch ex As Exception
            doc.SetParameterValue("prmTipoIva1", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaIva1", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(0)("SumaDecuotaiva")))
        Catch ex As Exception
            doc.SetParameterValue("prmCuotaIva1", 0)
        End Try
        ' With recargo on the invoice, the rate comes from recargoValor for the slot's IVA and the
        ' invoice date, and the amount is base × rate / 100. Example: base 100 at 5.2 gives 5.2.
        ' Otherwise the slot is blanked, and the nested Try sets 0 when the empty string is
        ' rejected.
        Dim recargoBase = 0.00
        If Not drFactura("recargo") = 0 Then
            Try
                recargoBase = recargoValor(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(0)("iva"), formatoFechaDb(drFactura("fecha")), 0)
                doc.SetParameterValue("prmTipoRe1", recargoBase)
                doc.SetParameterValue("prmCuotaRe1", FormatNumber((dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(0)("SumaDetotal") * recargoBase) / 100))
            Catch
                Try
                    doc.SetParameterValue("prmTipoRe1", "")
                Catch
                    doc.SetParameterValue("prmTipoRe1", 0)
                End Try
                Try
                    doc.SetParameterValue("prmCuotaRe1", "")
                Catch
                    doc.SetParameterValue("prmCuotaRe1", 0)
                End Try
            End Try
        Else
            Try
                doc.SetParameterValue("prmTipoRe1", "")
            Catch
                doc.SetParameterValue("prmTipoRe1", 0)
            End Try
            Try
                doc.SetParameterValue("prmCuotaRe1", "")
            Catch
                doc.SetParameterValue("prmCuotaRe1", 0)
            End Try
        End If
        Try
            doc.SetParameterValue("prmTipoRet1", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(0)("retencion")))
        Catch
            doc.SetParameterValue("prmTipoRet1", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaRet1", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(0)("SumaDecuotaretencion")))
        Catch
            doc.SetParameterValue("prmCuotaRet1", 0)
        End Try

        Try
            doc.SetParameterValue("prmBase2", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(1)("SumaDetotal")))
        Catch
            doc.SetParameterValue("prmBase2", 0)
        End Try
        Try
            doc.SetParameterValue("prmTipoIva2", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(1)("iva")))
        Catch
            doc.SetParameterValue("prmTipoIva2", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaIva2", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(1)("SumaDecuotaiva")))
        Catch
            doc.SetParameterValue("prmCuotaIva2", 0)
        End Try
        ' Reset for each slot so a rate from the previous group never carries over.
        recargoBase = 0.00
        If Not drFactura("recargo") = 0 Then
            Try
                Console.WriteLine(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(1)("iva"))
                recargoBase = recargoValor(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(1)("iva"), formatoFechaDb(drFactura("fecha")), 0)
                doc.SetParameterValue("prmTipoRe2", recargoBase)
                doc.SetParameterValue("prmCuotaRe2", FormatNumber((dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(1)("SumaDetotal") * recargoBase) / 100))
            Catch
                Try
                    doc.SetParameterValue("prmTipoRe2", "")
                Catch
                    doc.SetParameterValue("prmTipoRe2", 0)
                End Try
                Try
                    doc.SetParameterValue("prmCuotaRe2", "")
                Catch
                    doc.SetParameterValue("prmCuotaRe2", 0)
                End Try
            End Try
        Else
            Try
                doc.SetParameterValue("prmTipoRe2", "")
            Catch
                doc.SetParameterValue("prmTipoRe2", 0)
            End Try
            Try
                doc.SetParameterValue("prmCuotaRe2", "")
            Catch
                doc.SetParameterValue("prmCuotaRe2", 0)
            End Try
        End If
        Try
            doc.SetParameterValue("prmTipoRet2", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(1)("retencion")))
        Catch
            doc.SetParameterValue("prmTipoRet2", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaRet2", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(1)("SumaDecuotaretencion")))
        Catch
            doc.SetParameterValue("prmCuotaRet2", 0)
        End Try
        Try
            doc.SetParameterValue("prmBase3", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(2)("SumaDetotal")))
        Catch
            doc.SetParameterValue("prmBase3", 0)
        End Try
        Try
            doc.SetParameterValue("prmTipoIva3", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(2)("iva")))
        Catch
            doc.SetParameterValue("prmTipoIva3", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaIva3", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(2)("SumaDecuotaiva")))
        Catch
            doc.SetParameterValue("prmCuotaIva3", 0)
        End Try
        recargoBase = 0.00
        If Not drFactura("recargo") = 0 Then
            Try
                recargoBase = recargoValor(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(2)("iva"), formatoFechaDb(drFactura("fecha")), 0)
                doc.SetParameterValue("prmTipoRe3", recargoBase)
                doc.SetParameterValue("prmCuotaRe3", FormatNumber((dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(2)("SumaDetotal") * recargoBase) / 100))
            Catch
                Try
                    doc.SetParameterValue("prmTipoRe3", "")
                Catch
                    doc.SetParameterValue("prmTipoRe3", 0)
                End Try
                Try
                    doc.SetParameterValue("prmCuotaRe3", "")
                Catch
                    doc.SetParameterValue("prmCuotaRe3", 0)
                End Try
            End Try
        Else
            Try
                doc.SetParameterValue("prmTipoRe3", "")
            Catch
                doc.SetParameterValue("prmTipoRe3", 0)
            End Try
            Try
                doc.SetParameterValue("prmCuotaRe3", "")
            Catch
                doc.SetParameterValue("prmCuotaRe3", 0)
            End Try
        End If
        Try
            doc.SetParameterValue("prmTipoRet3", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(2)("retencion")))
        Catch
            doc.SetParameterValue("prmTipoRet3", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaRet3", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(2)("SumaDecuotaretencion")))
        Catch
            doc.SetParameterValue("prmCuotaRet3", 0)
        End Try
        Try
            doc.SetParameterValue("prmBase4", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(3)("SumaDetotal")))
        Catch
            doc.SetParameterValue("prmBase4", 0)
        End Try
        Try
            doc.SetParameterValue("prmTipoIva4", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(3)("iva")))
        Catch
            doc.SetParameterValue("prmTipoIva4", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaIva4", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(3)("SumaDecuotaiva")))
        Catch
            doc.SetParameterValue("prmCuotaIva4", 0)
        End Try
        recargoBase = 0.00
        If Not drFactura("recargo") = 0 Then
            Try
                recargoBase = recargoValor(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(3)("iva"), formatoFechaDb(drFactura("fecha")), 0)
                doc.SetParameterValue("prmTipoRe4", recargoBase)
                doc.SetParameterValue("prmCuotaRe4", FormatNumber((dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(3)("SumaDetotal") * recargoBase) / 100))
            Catch
                Try
                    doc.SetParameterValue("prmTipoRe4", "")
                Catch
                    doc.SetParameterValue("prmTipoRe4", 0)
                End Try
                Try
                    doc.SetParameterValue("prmCuotaRe4", "")
                Catch
                    doc.SetParameterValue("prmCuotaRe4", 0)
                End Try
            End Try
        Else
            Try
                doc.SetParameterValue("prmTipoRe4", "")
            Catch
                doc.SetParameterValue("prmTipoRe4", 0)
            End Try
            Try
                doc.SetParameterValue("prmCuotaRe4", "")
            Catch
                doc.SetParameterValue("prmCuotaRe4", 0)
            End Try
        End If
        Try
            doc.SetParameterValue("prmTipoRet4", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(3)("retencion")))
        Catch
            doc.SetParameterValue("prmTipoRet4", 0)
        End Try
        Try
            doc.SetParameterValue("prmCuotaRet4", FormatNumber(dtImpuestosFactura.AsEnumerable.ElementAtOrDefault(3)("SumaDecuotaretencion")))
        Catch
            doc.SetParameterValue("prmCuotaRet4", 0)
        End Try

        Try
            ' FormatNumber text is sent, and 0 is sent if formatting the stored total throws.
            doc.SetParameterValue("prmTotalFactura", FormatNumber(drFactura("total")))
        Catch
            doc.SetParameterValue("prmTotalFactura", 0)
        End Try

        doc.SetParameterValue("prmFormaPago", drFactura("formapago"))

        ' Holds what is left to pay, so the last instalment absorbs rounding. Example: a total of
        ' 100 over 3 payments gives 33.33 and 33.33, and the last gets the remaining 33.34.
        Dim restoTotalPago As Double = drFactura("total")
        ' All four payment slots are blanked first, so unused ones print empty.
        doc.SetParameterValue("prmPago1", "")
        doc.SetParameterValue("prmPago2", "")
        doc.SetParameterValue("prmPago3", "")
        doc.SetParameterValue("prmPago4", "")

        ' For "GIRO BANCARIO" the client's IBAN is put in slot 2 instead of instalments. Otherwise
        ' each instalment's due date is the invoice date plus Val(pagoN) days. Slots exist only
        ' for instalments 1 to 4.
        If drFactura("formapago") <> "GIRO BANCARIO" Then
            Dim numeroPagos As Integer = Int(drFactura("numpagos"))
            For TIPOPAGO As Integer = 1 To numeroPagos
                If drFactura("numpagos") <> TIPOPAGO Then
                    If TIPOPAGO = 1 Then
                        doc.SetParameterValue("prmPago1", "Vto: " & CType(DateAdd("d", Val(drFactura("pago1")), DateValue(drFactura("fecha"))), Date) & "  Importe: " & FormatNumber(drFactura("total") / drFactura("numpagos")))
                    End If
                    If TIPOPAGO = 2 Then
                        doc.SetParameterValue("prmPago2", "Vto: " & CType(DateAdd("d", Val(drFactura("pago2")), DateValue(drFactura("fecha"))), Date) & "  Importe: " & FormatNumber(drFactura("total") / drFactura("numpagos")))
                    End If
                    If TIPOPAGO = 3 Then
                        doc.SetParameterValue("prmPago3", "Vto: " & CType(DateAdd("d", Val(drFactura("pago3")), DateValue(drFactura("fecha"))), Date) & "  Importe: " & FormatNumber(drFactura("total") / drFactura("numpagos")))
                    End If
                    If TIPOPAGO = 4 Then
                        doc.SetParameterValue("prmPago4", "Vto: " & CType(DateAdd("d", Val(drFactura("pago4")), DateValue(drFactura("fecha"))), Date) & "  Importe: " & FormatNumber(drFactura("total") / drFactura("numpagos")))
                    End If
                    restoTotalPago -= FormatNumber(drFactura("total") / drFactura("numpagos"))
                Else
                    If TIPOPAGO = 1 Then
                        doc.SetParameterValue("prmPago1", "Vto: " & CType(DateAdd("d", Val(drFactura("pago1")), DateValue(drFactura("fecha"))), Date) & "  Importe:  " & FormatNumber(restoTotalPago))
                    End If
                    If TIPOPAGO = 2 Then
                        doc.SetParameterValue("prmPago2", "Vto: " & CType(DateAdd("d", Val(drFactura("pago2")), DateValue(drFactura("fecha"))), Date) & "  Importe: " & FormatNumber(restoTotalPago))
                    End If
                    If TIPOPAGO = 3 Then
                        doc.SetParameterValue("prmPago3", "Vto: " & CType(DateAdd("d", Val(drFactura("pago3")), DateValue(drFactura("fecha"))), Date) & "  Importe: " & FormatNumber(restoTotalPago))
                    End If
                    If TIPOPAGO = 4 Then
                        doc.SetParameterValue("prmPago4", "Vto: " & CType(DateAdd("d", Val(drFactura("pago4")), DateValue(drFactura("fecha"))), Date) & "  Importe: " & FormatNumber(restoTotalPago))
                    End If
                End If
            Next

            ' When the company account is to be printed and a slot is still free, the default
            ' company account goes in the next slot. If no such account exists, Rows(0) throws and
            ' a notice is shown, leaving the slot blank.
            If drFactura("imprimircuentaempresa") = True AndAlso numeroPagos < 4 Then
                numeroPagos += 1
                Try
                    Dim cuentaEmpresa As Data.DataRow = consultar("SELECT * FROM cuentasbancarias WHERE idempresa=" & drEmpresa("id") & " AND pordefecto=true", bdComunServer).Rows(0)
                    ' The account is shown in blocks of four characters, covering the first 24
                    ' characters. The client IBAN at 1030 is formatted the same way.
                    doc.SetParameterValue("prmPago" & numeroPagos, Mid(cuentaEmpresa("cuentabanco"), 1, 4) & " " & Mid(cuentaEmpresa("cuentabanco"), 5, 4) & " " & Mid(cuentaEmpresa("cuentabanco"), 9, 4) & " " & Mid(cuentaEmpresa("cuentabanco"), 13, 4) & " " & Mid(cuentaEmpresa("cuentabanco"), 17, 4) & " " & Mid(cuentaEmpresa("cuentabanco"), 21, 4))
                Catch ex As Exception
                    MsgBox("No existe ningun codigo IBAN de empresa", MsgBoxStyle.Information, "Aviso")
                End Try
            End If
        Else
            doc.SetParameterValue("prmPago2", "Cuenta cliente: " & Mid(drCliente("iban"), 1, 4) & " " & Mid(drCliente("iban"), 5, 4) & " " & Mid(drCliente("iban"), 9, 4) & " " & Mid(drCliente("iban"), 13, 4) & " " & Mid(drCliente("iban"), 17, 4) & " " & Mid(drCliente("iban"), 21, 4))
        End If


        Dim leyenda As String = ""
        ' The company legend text is printed when set, and an empty string is sent otherwise.
        If Not IsDBNull(drEmpresa("escificacionfactura")) Then leyenda = drEmpresa("escificacionfactura")
        doc.SetParameterValue("prmLeyenda", leyenda)
        Return doc
    End Function

    ''' <summary>
    ''' Sends the invoice to the printer held in the module field, with the requested number of
    ''' copies and collation off, then closes the report.
    ''' </summary>
    Public Sub imprimirFactura(ByVal idFactura As Integer, ByVal copias As Integer, titulosAlbaran As Boolean)
        Dim doc = documentoFactura(idFactura, titulosAlbaran)
        doc.PrintOptions.PrinterName = impresorapredeterminada.PrinterName
        doc.PrintToPrinter(copias, False, 0, 0)
        doc.Close()
    End Sub

End Module
