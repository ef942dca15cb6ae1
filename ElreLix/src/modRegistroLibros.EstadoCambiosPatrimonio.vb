' Builds the total statement of changes in equity on an Excel worksheet for one company and one
' year, in two passes over the same sheet. The first pass writes the title, the company line, a
' two-row header for columns B to M and fixed row labels from row 5 to row 34, with a SUM of B:L
' in column M on each label row. The second pass calls sqlEcpn once per column with a list of
' codes and the year, negates the three figures in the first returned row and writes them into
' hard-coded cells that only line up with the row layout of the first pass. Last, a row is
' inserted at 9, which moves everything from row 9 down by one. Progress is reported to the
' BackgroundWorker between steps.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.FileIO
Imports Word = Microsoft.Office.Interop.Word


Partial Module modRegistroLibros

    ''' <summary>
    ''' Lays out and fills the sheet for ejercicio. fila is the only row cursor: it starts at 1 and
    ''' each label step adds one. That places the balance rows at 5, 8, 19, 22 and 34 and the
    ''' capital increase and reduction rows at 13, 14, 28 and 29. The figure blocks further down
    ''' write to these addresses directly, so adding or removing a label row here pulls the layout
    ''' away from them. bgwLegalizacion must allow progress reports, because ReportProgress is
    ''' called throughout.
    ''' </summary>
    Private Sub ecpn_b(exHoja As Excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer, bgwLegalizacion As System.ComponentModel.BackgroundWorker)
        Dim fila As Integer = 1
        Dim xRango As Excel.Range

        ' Row 1 holds the title across A to M. Merge(True) merges each row of the range
        ' separately, and here the range is a single row.
        xRango = exHoja.Range("A" & fila & ":M" & fila)
        xRango.Merge(True)
        xRango.Value = "B) Estado total de cambios en el patrimonio neto"
        xRango.Font.Bold = True
        xRango.Font.Size = 24
        xRango.HorizontalAlignment = Excel.Constants.xlCenter
        ' The progress values here start at 96 and never fall; they continue from whatever the
        ' caller reported before.
        bgwLegalizacion.ReportProgress(96)

        fila = fila + 1
        xRango = exHoja.Range("A" & fila & ":M" & fila)
        xRango.Merge(True)
        ' Joins cif, name and both surnames with separators and trims the result, so empty
        ' surnames leave no trailing blanks. With empty apellido1 and apellido2, the text ends
        ' after nombre instead of ending in two spaces.
        xRango.Value = "Empresa: " & (rwEmpresa.Item("cif") & " - " & rwEmpresa.Item("nombre") & " " & rwEmpresa.Item("apellido1") & " " & rwEmpresa.Item("apellido2")).ToString.Trim
        xRango.Font.Bold = True
        bgwLegalizacion.ReportProgress(97)

        fila = fila + 1
        ' fila_cabecera keeps row 3 so that the final border and font pass starts at the header
        ' and leaves the title and company rows alone.
        Dim fila_cabecera As Integer = fila
        ' Capital spans B and C on row 3, with Escriturado and No exigido under it on row 4. Every
        ' other column from D to M merges its two header rows into one cell.
        With exHoja.Range("B" & fila & ":C" & fila)
            .Merge(True)
            .RowHeight = 31
            .Value = "Capital"
            .Font.Bold = True
        End With

        With exHoja.Range("B" & fila + 1)
            .Value = "Escriturado"
            .Font.Bold = True
        End With

        With exHoja.Range("C" & fila + 1)
            .Value = "No exigido"
            .Font.Bold = True
        End With

        With exHoja.Range("D" & fila & ":D" & fila + 1)
            .MergeCells = True
            .Value = "Prima de emisión"
            .Font.Bold = True
        End With

        With exHoja.Range("E" & fila & ":E" & fila + 1)
            .MergeCells = True
            .Value = "Reservas"
            .Font.Bold = True
        End With

        With exHoja.Range("F" & fila & ":F" & fila + 1)
            .MergeCells = True
            .Value = "Acciones y participaciones en patrimonio propias"
            .Font.Bold = True
        End With

        With exHoja.Range("G" & fila & ":G" & fila + 1)
            .MergeCells = True
            .Value = "Resultados de ejercicios anteriores"
            .Font.Bold = True
        End With

        With exHoja.Range("H" & fila & ":H" & fila + 1)
            .MergeCells = True
            .Value = "Otras aportaciones de socios"
            .Font.Bold = True
        End With

        With exHoja.Range("I" & fila & ":I" & fila + 1)
            .MergeCells = True
            .Value = "Resultado del ejercicio"
            .Font.Bold = True
        End With

        With exHoja.Range("J" & fila & ":J" & fila + 1)
            .MergeCells = True
            .Value = "Dividendo a cuenta"
            .Font.Bold = True
        End With

        With exHoja.Range("K" & fila & ":K" & fila + 1)
            .MergeCells = True
            .Value = "Ajustes por cambios de valor"
            .Font.Bold = True
        End With

        With exHoja.Range("L" & fila & ":L" & fila + 1)
            .MergeCells = True
            .Value = "Subvenciones donaciones y legados recibidos"
            .Font.Bold = True
        End With

        With exHoja.Range("M" & fila & ":M" & fila + 1)
            .MergeCells = True
            .Value = "TOTAL"
            .Font.Bold = True
        End With

        ' Wrapping and centring are set on row 3 only, which holds the merged headers and the
        ' Capital heading.
        xRango = exHoja.Range("A" & fila & ":M" & fila)
        xRango.WrapText = True
        xRango.HorizontalAlignment = Excel.Constants.xlCenter
        bgwLegalizacion.ReportProgress(98)

        ' Moves past the two header rows, so labels start at row 5. Each label row gets a SUM of
        ' its own B to L cells in column M; for example, M5 holds =SUM(B5:L5).
        fila = fila + 2
        With exHoja
            ' The minus is evaluated before the & concatenation, so for ejercicio N this label
            ' ends in N-2, row 8 names N-1, and row 22 names N.
            .Range("A" & fila).Value = "A. SALDO, FINAL DEL EJERCICIO " & ejercicio - 2
            .Range("A" & fila).Font.Bold = True
            ' ColumnWidth applies to the whole of column A, not only this row.
            .Range("A" & fila).ColumnWidth = 41
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "  I. Ajustes por cambios de criterio " & ejercicio - 2 & " y anteriores"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "  II. Ajustes por errores " & ejercicio - 2 & " y anteriores"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            ' Row 8, the adjusted opening balance. The two trailing empty strings add nothing to
            ' the label.
            .Range("A" & fila).Value = "B. SALDO AJUSTADO, INICIO DEL EJERCICIO " & ejercicio - 1 & "" & ""
            .Range("A" & fila).Font.Bold = True
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            ' Rows 9 to 18 hold the movement lines between the balances of rows 8 and 19. Rows 13
            ' and 14 are the increase and reduction targets that the figure blocks fill later.
            .Range("A" & fila).Value = "  II. Ingresos y gastos reconocidos en patrimonio neto"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    1. Ingresos fiscales a distribuir en varios ejercicios"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    2. Otros ingresos y gastos reconocidos en patrimonio neto"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "  III. Operaciones con socios o propietarios"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    1. Aumentos de capital"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    2. (-) Reducciones de capital"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    3. Otras operaciones con socios o propietarios"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "  IV. Otras variaciones del patrimonio neto"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    1. Movimiento de la reserva de revalorización"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    2. Otras variaciones"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            ' Row 19, the closing balance that later receives the second figure (ejer_1) of each
            ' query.
            xRango = .Range("A" & fila)
            xRango.Value = "C. SALDO, FINAL DEL EJERCICIO " & ejercicio - 1 & ""
            xRango.Font.Bold = True
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "  I. Ajustes por cambios de criterio " & ejercicio - 1
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "  II. Ajustes por errores " & ejercicio - 1
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            ' Row 22 is the last row of this block, so fila is 22 when the With ends.
            xRango = .Range("A" & fila)
            xRango.Value = "D. SALDO AJUSTADO, INICIO DEL EJERCICIO " & ejercicio & ""
            xRango.Font.Bold = True
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
        End With

        bgwLegalizacion.ReportProgress(99)
        ' Rows 23 to 33 repeat the movement lines for the second period, this time with the result
        ' line first. That puts the increase and reduction rows at 28 and 29.
        fila = fila + 1
        With exHoja
            .Range("A" & fila).Value = "  I. Resultado de la cuenta de pérdidas y ganancias"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "  II. Ingresos y gastos reconocidos en patrimonio neto"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    1. Ingresos fiscales a distribuir en varios ejercicios"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    2. Otros ingresos y gastos reconocidos en patrimonio neto"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "  III. Operaciones con socios o propietarios"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    1. Aumentos de capital"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    2. (-) Reducciones de capital"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    3. Otras operaciones con socios o propietarios"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "  IV. Otras variaciones del patrimonio neto"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    1. Movimiento de la reserva de revalorización"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            .Range("A" & fila).Value = "    2. Otras variaciones"
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"
            fila = fila + 1
            ' Row 34 is the last label row and closes the table; the figure blocks write the third
            ' figure (ejer_2) here.
            xRango = .Range("A" & fila)
            xRango.Value = "E. SALDO, FINAL DEL EJERCICIO " & ejercicio & ""
            xRango.Font.Bold = True
            .Range("M" & fila).Value = "=SUM(B" & fila & ":L" & fila & ")"

            ' Borders and the 8-point font cover A3:M34, header included. The title and company
            ' rows keep their own sizes.
            xRango = .Range("A" & fila_cabecera & ":M" & fila)
            xRango.Font.Size = 8
            xRango.Borders.LineStyle = Excel.XlLineStyle.xlContinuous

        End With

        bgwLegalizacion.ReportProgress(100)

        ' Only the first row of the returned table is read, so it must exist and carry ejer_0,
        ' ejer_1 and ejer_2. Their placement ties ejer_0 to the close of ejercicio - 2, ejer_1 to
        ' ejercicio - 1 and ejer_2 to ejercicio.
        Dim dtODBC As DataTable = sqlEcpn("100,101,102", ejercicio)
        With exHoja
            ' Each figure is negated before use. With ejer_0 = -1000 and ejer_1 = -1500,
            ' capitalInicio0 is 1000, capitalInicio1 is 1500 and capitalMovimiento1 is 500.
            Dim capitalInicio0 As Decimal = -dtODBC.Rows(0).Item("ejer_0")
            Dim capitalInicio1 As Decimal = -dtODBC.Rows(0).Item("ejer_1")
            Dim capitalMovimiento1 As Decimal = capitalInicio1 - capitalInicio0
            Dim capitalInicio2 As Decimal = -dtODBC.Rows(0).Item("ejer_2")
            Dim capitalMovimiento2 As Decimal = capitalInicio2 - capitalInicio1

            ' The same closing figure fills both the closing row and the adjusted opening row
            ' below it (5 and 8, then 19 and 22). The adjustment rows 6, 7, 20 and 21 therefore
            ' stay empty.
            .Range("B5").Value = capitalInicio0
            .Range("B8").Value = capitalInicio0
            ' A positive change goes to the increase row and a negative one to the reduction row,
            ' keeping its minus sign; a zero change writes neither. With the 500 above, B13 gets
            ' 500 and B14 stays blank.
            If capitalMovimiento1 > 0 Then
                .Range("B13").Value = capitalMovimiento1
            End If
            If capitalMovimiento1 < 0 Then
                .Range("B14").Value = capitalMovimiento1
            End If
            .Range("B19").Value = capitalInicio1
            .Range("B22").Value = capitalInicio1
            If capitalMovimiento2 > 0 Then
                .Range("B28").Value = capitalMovimiento2
            End If
            If capitalMovimiento2 < 0 Then
                .Range("B29").Value = capitalMovimiento2
            End If

            ' For the last period only the closing figure is written. In the movement block, every
            ' row other than 28 and 29 stays empty.
            .Range("B34").Value = capitalInicio2
        End With
        ' Progress is reported once after each column's block.
        bgwLegalizacion.ReportProgress(101)

        ' Column C follows the same pattern as column B with its own code list: closing figures at
        ' rows 5, 8, 19, 22 and 34, and the signed change at 13 or 14 and at 28 or 29.
        dtODBC = sqlEcpn("1030,1040", ejercicio)
        With exHoja
            Dim pasivoInicio0 As Decimal = -dtODBC.Rows(0).Item("ejer_0")
            Dim pasivoInicio1 As Decimal = -dtODBC.Rows(0).Item("ejer_1")
            ' If the negated figures are 300 and then 200, pasivoMovimiento1 is -100, which lands
            ' in C14 as -100, and C13 stays blank.
            Dim pasivoMovimiento1 As Decimal = pasivoInicio1 - pasivoInicio0
            Dim pasivoInicio2 As Decimal = -dtODBC.Rows(0).Item("ejer_2")
            Dim pasivoMovimiento2 As Decimal = pasivoInicio2 - pasivoInicio1

            .Range("C5").Value = pasivoInicio0
            .Range("C8").Value = pasivoInicio0
            If pasivoMovimiento1 > 0 Then
                .Range("C13").Value = pasivoMovimiento1
            End If
            If pasivoMovimiento1 < 0 Then
                .Range("C14").Value = pasivoMovimiento1
            End If
            .Range("C19").Value = pasivoInicio1
            .Range("C22").Value = pasivoInicio1
            If pasivoMovimiento2 > 0 Then
                .Range("C28").Value = pasivoMovimiento2
            End If
            If pasivoMovimiento2 < 0 Then
                .Range("C29").Value = pasivoMovimiento2
            End If

            .Range("C34").Value = pasivoInicio2
        End With
        bgwLegalizacion.ReportProgress(102)

        ' Column D, same pattern, with a single code passed to sqlEcpn.
        dtODBC = sqlEcpn("110", ejercicio)
        With exHoja
            Dim reserva0 As Decimal = -dtODBC.Rows(0).Item("ejer_0")
            Dim reserva1 As Decimal = -dtODBC.Rows(0).Item("ejer_1")
            Dim reservaMovimiento1 As Decimal = reserva1 - reserva0
            Dim reserva2 As Decimal = -dtODBC.Rows(0).Item("ejer_2")
            Dim reservaMovimiento2 As Decimal = reserva2 - reserva1

            .Range("D5").Value = reserva0
            .Range("D8").Value = reserva0
            If reservaMovimiento1 > 0 Then
                .Range("D13").Value = reservaMovimiento1
            End If
            If reservaMovimiento1 < 0 Then
                .Range("D14").Value = reservaMovimiento1
            End If
            .Range("D19").Value = reserva1
            .Range("D22").Value = reserva1
            If reservaMovimiento2 > 0 Then
                .Range("D28").Value = reservaMovimiento2
            End If
            If reservaMovimiento2 < 0 Then
                .Range("D29").Value = reservaMovimiento2
            End If

            .Range("D34").Value = reserva2
        End With
        bgwLegalizacion.ReportProgress(103)

        ' Column E, same pattern, with five codes summed into one figure by whatever sqlEcpn
        ' returns for the list.
        dtODBC = sqlEcpn("112,113,114,115,119", ejercicio)
        With exHoja
            Dim oreserva0 As Decimal = -dtODBC.Rows(0).Item("ejer_0")
            Dim oreserva1 As Decimal = -dtODBC.Rows(0).Item("ejer_1")
            Dim oreservaMovimiento1 As Decimal = oreserva1 - oreserva0
            Dim oreserva2 As Decimal = -dtODBC.Rows(0).Item("ejer_2")
            Dim oreservaMovimiento2 As Decimal = oreserva2 - oreserva1

            .Range("E5").Value = oreserva0
            .Range("E8").Value = oreserva0
            If oreservaMovimiento1 > 0 Then
                .Range("E13").Value = oreservaMovimiento1
            End If
            If oreservaMovimiento1 < 0 Then
                .Range("E14").Value = oreservaMovimiento1
            End If
            .Range("E19").Value = oreserva1
            .Range("E22").Value = oreserva1
            If oreservaMovimiento2 > 0 Then
                .Range("E28").Value = oreservaMovimiento2
            End If
            If oreservaMovimiento2 < 0 Then
                .Range("E29").Value = oreservaMovimiento2
            End If

            .Range("E34").Value = oreserva2
        End With
        bgwLegalizacion.ReportProgress(104)

        ' Column F, same pattern and cell positions, with its own two codes.
        dtODBC = sqlEcpn("108,109", ejercicio)
        With exHoja
            Dim neto0 As Decimal = -dtODBC.Rows(0).Item("ejer_0")
            Dim neto1 As Decimal = -dtODBC.Rows(0).Item("ejer_1")
            Dim netoMovimiento1 As Decimal = neto1 - neto0
            Dim neto2 As Decimal = -dtODBC.Rows(0).Item("ejer_2")
            Dim netoMovimiento2 As Decimal = neto2 - neto1

            .Range("F5").Value = neto0
            .Range("F8").Value = neto0
            If netoMovimiento1 > 0 Then
                .Range("F13").Value = netoMovimiento1
            End If
            If netoMovimiento1 < 0 Then
                .Range("F14").Value = netoMovimiento1
            End If
            .Range("F19").Value = neto1
            .Range("F22").Value = neto1
            If netoMovimiento2 > 0 Then
                .Range("F28").Value = netoMovimiento2
            End If
            If netoMovimiento2 < 0 Then
                .Range("F29").Value = netoMovimiento2
            End If

            .Range("F34").Value = neto2
        End With
        bgwLegalizacion.ReportProgress(105)

        ' Column G, same pattern. A shrinking balance is written as a negative value into G14 or
        ' G29.
        dtODBC = sqlEcpn("120,121", ejercicio)
        With exHoja
            Dim resulPositivo0 As Decimal = -dtODBC.Rows(0).Item("ejer_0")
            Dim resulPositivo1 As Decimal = -dtODBC.Rows(0).Item("ejer_1")
            Dim resulPositivoMovimiento1 As Decimal = resulPositivo1 - resulPositivo0
            Dim resulPositivo2 As Decimal = -dtODBC.Rows(0).Item("ejer_2")
            Dim resulPositivoMovimiento2 As Decimal = resulPositivo2 - resulPositivo1

            .Range("G5").Value = resulPositivo0
            .Range("G8").Value = resulPositivo0
            If resulPositivoMovimiento1 > 0 Then
                .Range("G13").Value = resulPositivoMovimiento1
            End If
            If resulPositivoMovimiento1 < 0 Then
                .Range("G14").Value = resulPositivoMovimiento1
            End If
            .Range("G19").Value = resulPositivo1
            .Range("G22").Value = resulPositivo1
            If resulPositivoMovimiento2 > 0 Then
                .Range("G28").Value = resulPositivoMovimiento2
            End If
            If resulPositivoMovimiento2 < 0 Then
                .Range("G29").Value = resulPositivoMovimiento2
            End If

            .Range("G34").Value = resulPositivo2
        End With
        bgwLegalizacion.ReportProgress(106)

        ' Column H, same pattern, with a single code.
        dtODBC = sqlEcpn("118", ejercicio)
        With exHoja
            Dim otrasaporta0 As Decimal = -dtODBC.Rows(0).Item("ejer_0")
            Dim otrasaporta1 As Decimal = -dtODBC.Rows(0).Item("ejer_1")
            Dim otrasaportaMovimiento1 As Decimal = otrasaporta1 - otrasaporta0
            Dim otrasaporta2 As Decimal = -dtODBC.Rows(0).Item("ejer_2")
            Dim otrasaportaMovimiento2 As Decimal = otrasaporta2 - otrasaporta1

            .Range("H5").Value = otrasaporta0
            .Range("H8").Value = otrasaporta0
            If otrasaportaMovimiento1 > 0 Then
                .Range("H13").Value = otrasaportaMovimiento1
            End If
            If otrasaportaMovimiento1 < 0 Then
                .Range("H14").Value = otrasaportaMovimiento1
            End If
            .Range("H19").Value = otrasaporta1
            .Range("H22").Value = otrasaporta1
            If otrasaportaMovimiento2 > 0 Then
                .Range("H28").Value = otrasaportaMovimiento2
            End If
            If otrasaportaMovimiento2 < 0 Then
                .Range("H29").Value = otrasaportaMovimiento2
            End If

            .Range("H34").Value = otrasaporta2
        End With
        bgwLegalizacion.ReportProgress(107)

        ' Column I, same pattern. The change between periods is computed from the negated closing
        ' figures, as in every other column.
        dtODBC = sqlEcpn("129", ejercicio)
        With exHoja
            Dim resultado0 As Decimal = -dtODBC.Rows(0).Item("ejer_0")
            Dim resultado1 As Decimal = -dtODBC.Rows(0).Item("ejer_1")
            Dim resultadoMovimiento1 As Decimal = resultado1 - resultado0
            Dim resultado2 As Decimal = -dtODBC.Rows(0).Item("ejer_2")
            Dim resultadoMovimiento2 As Decimal = resultado2 - resultado1

            .Range("I5").Value = resultado0
            .Range("I8").Value = resultado0
            If resultadoMovimiento1 > 0 Then
                .Range("I13").Value = resultadoMovimiento1
            End If
            If resultadoMovimiento1 < 0 Then
                .Range("I14").Value = resultadoMovimiento1
            End If
            .Range("I19").Value = resultado1
            .Range("I22").Value = resultado1
            If resultadoMovimiento2 > 0 Then
                .Range("I28").Value = resultadoMovimiento2
            End If
            If resultadoMovimiento2 < 0 Then
                .Range("I29").Value = resultadoMovimiento2
            End If

            .Range("I34").Value = resultado2
        End With
        bgwLegalizacion.ReportProgress(108)

        ' Column J, same pattern, with a single code.
        dtODBC = sqlEcpn("557", ejercicio)
        With exHoja
            Dim aCuenta0 As Decimal = -dtODBC.Rows(0).Item("ejer_0")
            Dim aCuenta1 As Decimal = -dtODBC.Rows(0).Item("ejer_1")
            Dim aCuentaMovimiento1 As Decimal = aCuenta1 - aCuenta0
            Dim aCuenta2 As Decimal = -dtODBC.Rows(0).Item("ejer_2")
            Dim aCuentaMovimiento2 As Decimal = aCuenta2 - aCuenta1

            .Range("J5").Value = aCuenta0
            .Range("J8").Value = aCuenta0
            If aCuentaMovimiento1 > 0 Then
                .Range("J13").Value = aCuentaMovimiento1
            End If
            If aCuentaMovimiento1 < 0 Then
                .Range("J14").Value = aCuentaMovimiento1
            End If
            .Range("J19").Value = aCuenta1
            .Range("J22").Value = aCuenta1
            If aCuentaMovimiento2 > 0 Then
                .Range("J28").Value = aCuentaMovimiento2
            End If
            If aCuentaMovimiento2 < 0 Then
                .Range("J29").Value = aCuentaMovimiento2
            End If

            .Range("J34").Value = aCuenta2
        End With
        bgwLegalizacion.ReportProgress(109)

        ' Column K, same pattern, with three codes.
        dtODBC = sqlEcpn("133,1340,137", ejercicio)
        With exHoja
            Dim ajustes0 As Decimal = -dtODBC.Rows(0).Item("ejer_0")
            Dim ajustes1 As Decimal = -dtODBC.Rows(0).Item("ejer_1")
            Dim ajustesMovimiento1 As Decimal = ajustes1 - ajustes0
            Dim ajustes2 As Decimal = -dtODBC.Rows(0).Item("ejer_2")
            Dim ajustesMovimiento2 As Decimal = ajustes2 - ajustes1

            .Range("K5").Value = ajustes0
            .Range("K8").Value = ajustes0
            If ajustesMovimiento1 > 0 Then
                .Range("K13").Value = ajustesMovimiento1
            End If
            If ajustesMovimiento1 < 0 Then
                .Range("K14").Value = ajustesMovimiento1
            End If
            .Range("K19").Value = ajustes1
            .Range("K22").Value = ajustes1
            If ajustesMovimiento2 > 0 Then
                .Range("K28").Value = ajustesMovimiento2
            End If
            If ajustesMovimiento2 < 0 Then
                .Range("K29").Value = ajustesMovimiento2
            End If

            .Range("K34").Value = ajustes2
        End With
        bgwLegalizacion.ReportProgress(110)

        ' Column L, the last figure column, so the SUM in column M now covers every filled cell of
        ' B to L. Same pattern, with three codes.
        dtODBC = sqlEcpn("130,131,132", ejercicio)
        With exHoja
            Dim subvenciones0 As Decimal = -dtODBC.Rows(0).Item("ejer_0")
            Dim subvenciones1 As Decimal = -dtODBC.Rows(0).Item("ejer_1")
            Dim subvencionesMovimiento1 As Decimal = subvenciones1 - subvenciones0
            Dim subvenciones2 As Decimal = -dtODBC.Rows(0).Item("ejer_2")
            Dim subvencionesMovimiento2 As Decimal = subvenciones2 - subvenciones1

            .Range("L5").Value = subvenciones0
            .Range("L8").Value = subvenciones0
            If subvencionesMovimiento1 > 0 Then
                .Range("L13").Value = subvencionesMovimiento1
            End If
            If subvencionesMovimiento1 < 0 Then
                .Range("L14").Value = subvencionesMovimiento1
            End If
            .Range("L19").Value = subvenciones1
            .Range("L22").Value = subvenciones1
            If subvencionesMovimiento2 > 0 Then
                .Range("L28").Value = subvencionesMovimiento2
            End If
            If subvencionesMovimiento2 < 0 Then
                .Range("L29").Value = subvencionesMovimiento2
            End If

            .Range("L34").Value = subvenciones2
        End With
        ' This reports the same progress value as the previous step.
        bgwLegalizacion.ReportProgress(110)

        With exHoja
            ' The number format is applied to all figure and total cells before the insert below.
            ' Excel moves the formatted cells with the shift.
            .Range("B5:M34").NumberFormat = "###0.00"
            ' The result row for ejercicio - 1 goes in under B, once every figure is in place. The
            ' rows from 9 down move one row lower, and Excel updates their M totals. The new row
            ' copies the format of row 8, so A9 is set back to normal weight.
            .Range("A9").EntireRow.Insert()
            .Range("A9").Value = "  I. Resultado de la cuenta de pérdidas y ganancias"
            .Range("A9").Font.Bold = False
            ' B9:L9 of the new row hold nothing, so M9 shows 0 until figures are written there.
            ' After the insert, the closing rows sit at 20, 23 and 35, and any code added after
            ' this point must use those shifted addresses.
            .Range("M9").Value = "=SUM(B9:L9)"
        End With

    End Sub

End Module
