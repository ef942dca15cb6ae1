' Builds a received-invoices listing in a new Excel workbook through Office interop, then shows
' Excel to the user with the workbook unsaved. ExportarFacturasRecibidasExcel writes a fixed
' header block, then one sheet row per row of the incoming DataTable from sheet row 7 on. While
' doing that it hands each row's rates to nuevoIva and nuevaRetencion, which fill two scratch
' DataTables. Those tables then drive a summary block below the data: each rate gets SUMIF
' formulas over the data rows, and a TOTAL row of SUM formulas follows, so the summaries
' recalculate if the user edits cells.
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports ElreLix.modTime
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json
Imports Renci.SshNet

Partial Module modLibros

    ''' <summary>
    ''' tabla must supply the columns numero, fecha, proveedor, cif, concepto, base, tipoiva,
    ''' cuotaiva, tipore, cuotare, tiporet, coutaret and total. Rows of one invoice must be
    ''' adjacent, because grouping only compares each row with the one before it. frmProgreso
    ''' advances by one per data row.
    ''' </summary>
    Friend Sub ExportarFacturasRecibidasExcel(ByVal tabla As DataTable, ByVal fechaDesde As String, ByVal fechaHasta As String, ByVal actividad As String, ByVal totalBase As Double, ByVal totaliva As Double, ByVal totalRe As Double, ByVal totalRet As Double, ByVal totalTotal As Double, ByVal frmProgreso As frmProgreso)
        ' Both scratch tables use Decimal columns. Each row left in tablaImpuestos later becomes
        ' one summary row.
        Dim tablaImpuestos As New DataTable("impuestos")
        Dim columna1 As New DataColumn("iva")
        columna1.DataType = Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(columna1)

        Dim columna2 As New DataColumn("re")
        columna2.DataType = Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(columna2)

        Dim columna3 As New DataColumn("retencion")
        columna3.DataType = Type.GetType("System.Decimal")
        tablaImpuestos.Columns.Add(columna3)

        ' fila is created once and passed along with the table on every nuevoIva call.
        Dim fila As DataRow = tablaImpuestos.NewRow()

        ' Plays the same role for withholding rates that tablaImpuestos plays for VAT and R.E.;
        ' filaRet is likewise shared across calls.
        Dim tablaRetenciones As New DataTable("retenciones")
        Dim columna4 As New DataColumn("retencion")
        columna4.DataType = Type.GetType("System.Decimal")
        tablaRetenciones.Columns.Add(columna4)

        Dim filaRet As DataRow = tablaRetenciones.NewRow

        Dim objExcel As Application = CrearExcel()
        Dim ObjHojaExcel As Worksheet = objExcel.Workbooks.Add.Worksheets(1)
        'Introducimos los datos de personalización 

        Dim n As Integer = 1
        ' n is the current sheet row. Title, company, activity, a blank row 4 and the date row 5
        ' put the headings on row 6 and data on row 7. Every SUMIF below hardcodes that 7, so
        ' adding header rows means changing those formulas too.
        Dim c1 As Range = ObjHojaExcel.Range("A" & n & ":N" & n)
        c1.Merge(True)
        c1.Value = "Listado de facturas recibidas"
        c1.Font.Bold = True
        c1.Font.Size = 18
        c1.HorizontalAlignment = Constants.xlCenter
        n += 1

        ObjHojaExcel.Range("A" & n).Value = "Empresa:"
        Dim d1 As Range = ObjHojaExcel.Range("B" & n)
        d1.Value = frmPrincipal.lbCif.Text &
                   "  " &
                   frmPrincipal.lbNombre.Text
        d1.Font.Bold = True
        n += 1

        ObjHojaExcel.Range("A" & n).Value = "Actividad: "
        Dim d2 As Range = ObjHojaExcel.Range("B" & n)
        d2.Value = actividad
        d2.Font.Bold = True
        n += 1

        n += 1

        Dim d3 As Range = ObjHojaExcel.Range("A" & n)
        d3.Value = Date.Now.ToShortDateString
        d3.Font.Bold = True

        Dim d4 As Range = ObjHojaExcel.Range("N" & n)
        d4.HorizontalAlignment = Constants.xlRight
        d4.Value = "Entre " & fechaDesde & " y " & fechaHasta
        d4.Font.Bold = True

        n += 1
        ObjHojaExcel.Range("A" & n).Value = "Nº. orden"
        ObjHojaExcel.Range("A" & n).ColumnWidth = 10
        ObjHojaExcel.Range("B" & n).Value = "Nº Documento"
        ObjHojaExcel.Range("B" & n).ColumnWidth = 14
        ObjHojaExcel.Range("C" & n).Value = "Fecha"
        ObjHojaExcel.Range("C" & n).ColumnWidth = 12
        ObjHojaExcel.Range("D" & n).Value = "Cliente/Deudor"
        ObjHojaExcel.Range("D" & n).ColumnWidth = 40
        ObjHojaExcel.Range("E" & n).Value = "NIF/CIF"
        ObjHojaExcel.Range("E" & n).ColumnWidth = 13
        ObjHojaExcel.Range("F" & n).Value = "Concepto"
        ObjHojaExcel.Range("F" & n).ColumnWidth = 40
        ObjHojaExcel.Range("G" & n).Value = "Base Imp."
        ObjHojaExcel.Range("G" & n).ColumnWidth = 13
        ObjHojaExcel.Range("H" & n).Value = "% (IVA)"
        ObjHojaExcel.Range("H" & n).ColumnWidth = 13
        ObjHojaExcel.Range("I" & n).Value = "IVA"
        ObjHojaExcel.Range("I" & n).ColumnWidth = 13
        ObjHojaExcel.Range("J" & n).Value = "% (R.E.)"
        ObjHojaExcel.Range("J" & n).ColumnWidth = 13
        ObjHojaExcel.Range("K" & n).Value = "R.E."
        ObjHojaExcel.Range("K" & n).ColumnWidth = 13
        ObjHojaExcel.Range("L" & n).Value = "% (Ret.)"
        ObjHojaExcel.Range("L" & n).ColumnWidth = 13
        ObjHojaExcel.Range("M" & n).Value = "Ret."
        ObjHojaExcel.Range("M" & n).ColumnWidth = 13
        ObjHojaExcel.Range("N" & n).Value = "Total"
        ObjHojaExcel.Range("N" & n).ColumnWidth = 13

        ObjHojaExcel.Range("A" & n & ":N" & n & "").Font.Bold = True
        ObjHojaExcel.Range("A" & n & ":N" & n & "").BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)

        ' Text format keeps the date strings written into column C exactly as produced by
        ' ToShortDateString instead of letting Excel reinterpret them.
        ObjHojaExcel.Columns("C").NumberFormat = "@"

        n += 1

        ' Holds the previous row's numero, so a change of value marks the first row of a new
        ' invoice.
        Dim nOrden As String = ""
        For i As Integer = 0 To tabla.Rows.Count - 1
            With ObjHojaExcel
                ' Only an invoice's first row gets the order number, document, date, supplier and
                ' NIF. The order number is the row position i + 1: an invoice spanning rows 0 and
                ' 1 shows 1, and the next invoice shows 3.
                If nOrden <> tabla.Rows(i).Item("numero") Then
                    .Range("A" & n).Value = i + 1
                    .Range("B" & n).Value = tabla.Rows(i).Item("numero")
                    .Range("B" & n).HorizontalAlignment = Constants.xlRight
                    .Range("C" & n).Value = CDate(tabla.Rows(i).Item("fecha")).ToShortDateString
                    .Range("C" & n).HorizontalAlignment = Constants.xlLeft
                    .Range("D" & n).Value = tabla.Rows(i).Item("proveedor")
                    .Range("E" & n).Value = tabla.Rows(i).Item("cif")

                    ' A thin line under the previous sheet row separates invoices; the first
                    ' invoice has no row above to underline.
                    If i <> 0 Then
                        With ObjHojaExcel.Range("A" & n - 1 & ":N" & n - 1 & "").Borders(XlBordersIndex.xlEdgeBottom)
                            .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                            .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThin
                        End With
                    End If
                End If
                .Range("F" & n).Value = tabla.Rows(i).Item("concepto")
                .Range("G" & n).Value = tabla.Rows(i).Item("base")
                .Range("G" & n).NumberFormat = "###0.00"
                ' A null tipoiva becomes 0 both in column H and in the rate table, so such rows
                ' are summed under the 0 rate by the SUMIF formulas.
                Dim iva As Double = 0
                Dim re As Double = 0
                If Not IsDBNull(tabla.Rows(i).Item("tipoiva")) Then iva = CDbl(tabla.Rows(i).Item("tipoiva"))
                .Range("H" & n).Value = iva
                .Range("H" & n).NumberFormat = "###0.00"
                '============================================================================================
                'rellenamos la tabla de impuestos para despues con formulas rellenar los sumatorios de iva
                If Not IsDBNull(tabla.Rows(i).Item("tipoiva")) Then iva = CDbl(tabla.Rows(i).Item("tipoiva"))
                If Not IsDBNull(tabla.Rows(i).Item("tipore")) Then re = CDbl(tabla.Rows(i).Item("tipore"))
                ' The VAT and R.E. rates of the same row travel together, so each summary row
                ' pairs a VAT rate with an R.E. rate.
                nuevoIva(tablaImpuestos, fila, iva, re)
                .Range("I" & n).Value = tabla.Rows(i).Item("cuotaiva")
                .Range("I" & n).NumberFormat = "###0.00"

                ' Only rows with a tiporet reach the withholding table, so a null withholding
                ' never gets a summary row.
                If Not IsDBNull(tabla.Rows(i).Item("tiporet")) Then
                    nuevaRetencion(tablaRetenciones, filaRet, CDbl(tabla.Rows(i).Item("tiporet")))
                End If
                'rellenamos la tabla de impuestos para despues con formulas rellenar los sumatorios
                '============================================================================================
                .Range("J" & n).Value = tabla.Rows(i).Item("tipore")
                .Range("J" & n).NumberFormat = "###0.00"
                .Range("K" & n).Value = tabla.Rows(i).Item("cuotare")
                .Range("K" & n).NumberFormat = "###0.00"
                .Range("L" & n).Value = tabla.Rows(i).Item("tiporet")
                .Range("L" & n).NumberFormat = "###0.00"
                .Range("M" & n).Value = tabla.Rows(i).Item("coutaret")
                .Range("M" & n).NumberFormat = "###0.00"
                .Range("N" & n).Value = tabla.Rows(i).Item("total")
                .Range("N" & n).NumberFormat = "###0.00"

                nOrden = tabla.Rows(i).Item("numero")

            End With
            n += 1
            frmProgreso.progreso(frmProgreso.pbProceso.Value + 1)
        Next
        ' Steps back from the row after the last data row to the last data row itself, which gets
        ' the medium closing border.
        n = n - 1

        With ObjHojaExcel.Range("A" & n & ":N" & n & "").Borders(XlBordersIndex.xlEdgeBottom)
            .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlMedium
        End With
        ' fin is the last data row and the end of every SUMIF range. Adding 2 leaves one blank row
        ' and puts the summary headings on fin + 2.
        Dim fin As Integer = n
        n = n + 2

        Dim posicionIva As Integer
        ' The whole summary, retentions included, is written only when the rate table has rows; a
        ' non-zero count converts to True.
        If tablaImpuestos.Rows.Count Then
            ' Sorting and replacing the table lists the highest VAT rate first.
            tablaImpuestos.DefaultView.Sort = "iva DESC"
            tablaImpuestos = tablaImpuestos.DefaultView.ToTable

            With ObjHojaExcel.Range("G" & n & ":I" & n & "")
                .Merge(True)
                .Value = "Suma IVA"
                .Font.Bold = True
                .HorizontalAlignment = Constants.xlCenter
                .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin)
            End With

            With ObjHojaExcel.Range("J" & n & ":K" & n & "")
                .Merge(True)
                .Value = "Suma R.E."
                .Font.Bold = True
                .HorizontalAlignment = Constants.xlCenter
                .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin)
            End With
            With ObjHojaExcel.Range("L" & n & ":M" & n & "")
                .Merge(True)
                .Value = "Suma Retenciones"
                .Font.Bold = True
                .HorizontalAlignment = Constants.xlCenter
                .BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlThin)
            End With
            n += 1

            For i As Integer = 0 To tablaImpuestos.Rows.Count - 1
                With ObjHojaExcel
                    .Range("H" & n).Value = tablaImpuestos.Rows(i).Item("iva")
                    .Range("H" & n).NumberFormat = "###0.00"
                    ' For example, with fin = 20 and 21 in H23, G23 becomes
                    ' =SUMIF(H7:H20,H23,G7:G20), which adds the bases of every data row whose VAT
                    ' rate equals 21.
                    .Range("G" & n).Value = "=SUMIF(H7:H" & fin & ",H" & n & ",G7:G" & fin & ")"
                    .Range("G" & n).NumberFormat = "###0.00"

                    .Range("I" & n).Value = "=SUMIF(H7:H" & fin & ",H" & n & ",I7:I" & fin & ")"
                    .Range("I" & n).NumberFormat = "###0.00"

                    ' R.E. cells are filled only for a non-zero surcharge rate; otherwise J and K
                    ' stay blank on that summary row.
                    If tablaImpuestos.Rows(i).Item("re") <> 0 Then
                        .Range("J" & n).Value = tablaImpuestos.Rows(i).Item("re")
                        .Range("J" & n).NumberFormat = "###0.00"

                        .Range("K" & n).Value = "=SUMIF(J7:J" & fin & ",J" & n & ",K7:K" & fin & ")"
                        .Range("K" & n).NumberFormat = "###0.00"
                    End If

                    n += 1

                End With
            Next
            ' Withholdings are listed in L:M starting on the same row as the first VAT rate, fin +
            ' 3, side by side with the VAT list rather than below it.
            posicionIva = fin + 3
            For i As Integer = 0 To tablaRetenciones.Rows.Count - 1
                With ObjHojaExcel
                    .Range("L" & posicionIva + i).Value = tablaRetenciones.Rows(i).Item("retencion")
                    .Range("L" & posicionIva + i).NumberFormat = "###0.00"
                    .Range("M" & posicionIva + i).Value = "=SUMIF(L7:L" & fin & ",L" & posicionIva + i & ",M7:M" & fin & ")"
                    .Range("M" & posicionIva + i).NumberFormat = "###0.00"
                End With
            Next
            ' The next free row lies below whichever list is longer. With fin = 20, two VAT rates
            ' leave n = 25, while three withholdings give 23 + 3 = 26, so n becomes 26.
            n = Math.Max(n, posicionIva + tablaRetenciones.Rows.Count)
        End If

        ' After the rate loops, n is the row just below the last VAT or withholding row. That row
        ' becomes the TOTAL row.
        With ObjHojaExcel.Range("G" & n & ":M" & n & "").Borders(XlBordersIndex.xlEdgeTop)
            .LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
            .Weight = Microsoft.Office.Interop.Excel.XlBorderWeight.xlThick
        End With

        With ObjHojaExcel
            With .Range("F" & n)
                .Value = "TOTAL"
                .Font.Bold = True
                .HorizontalAlignment = Constants.xlRight
            End With

            ' y is the first summary row. Each SUM runs from it to the row above TOTAL; in the
            ' example above that is G23:G25.
            Dim y As Integer = fin + 3
            With .Range("G" & n)
                .Value = "=SUM(G" & y & ":G" & n - 1 & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("I" & n)
                .Value = "=SUM(I" & y & ":I" & n - 1 & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("K" & n)
                .Value = "=SUM(K" & y & ":K" & n - 1 & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("M" & n)
                .Value = "=SUM(M" & y & ":M" & n - 1 & ")"
                .NumberFormat = "###0.00"
            End With
            With .Range("N" & n)
                ' Adds up G + I + K + M, leaving out the rate columns.
                .Value = "=SUM(G" & n & ",I" & n & ",K" & n & ",M" & n & ")"
                .NumberFormat = "###0.00"
                .Font.Bold = True
            End With
        End With

        ' Making Excel visible hands the unsaved workbook to the user. Clearing the variables only
        ' drops this method's references; the Excel instance stays open.
        objExcel.Application.Visible = True
        ObjHojaExcel = Nothing
        objExcel = Nothing

    End Sub

End Module
