' Builds a yearly balance report for a company in an Excel worksheet: a title, a company line and
' two header rows, then one row per three-digit account. A single procedure does the work, and the
' local fila is the row cursor for every write. Opening entries feed the initial balance.
' Regularizacion and Cierre entries are left out of every total.
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop

Partial Module modRegistroLibros

    ''' <summary>
    ''' Writes into the given sheet from row 1 onward. The caller supplies and keeps ownership of
    ''' the worksheet and the company row.
    ''' </summary>
    Private Sub balanceEneroDiciembre(exHoja As Excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer)
        Dim fila = 1
        With exHoja.Range("A" & fila & ":G" & fila)
            .Merge()
            .Value = "Balance Enero - diciembre " & ejercicio
            .Font.Bold = True
            .Font.Size = 24
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With

        ' Row layout: row 1 is the title, row 2 the company, row 3 the group captions, row 4 the
        ' column headers, and data starts at row 5.
        fila += 1
        With exHoja
            With .Range("A" & fila)
                .Value = "Empresa:"
                .Font.Bold = True
            End With
            With .Range("B" & fila & ":G" & fila)
                .Merge()
                ' Trim removes only leading and trailing spaces, so an empty second surname leaves
                ' no trailing blank.
                .Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString().Trim()
            End With
            fila += 1
            ' D:E label the period movements. F:G label the accumulated balance, which is split by
            ' side below.
            With .Range("D" & fila & ":E" & fila)
                .Merge()
                .Value = "Periodo"
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With
            With .Range("F" & fila & ":G" & fila)
                .Merge()
                .Value = "Acumulados"
                .Font.Bold = True
                .HorizontalAlignment = Excel.Constants.xlCenter
            End With
            fila += 1
            With .Range("A" & fila)
                .Value = "Cuenta"
                .ColumnWidth = 12
            End With
            With .Range("B" & fila)
                .Value = "Descripcion"
                .ColumnWidth = 70
            End With
            With .Range("C" & fila)
                .Value = "Saldo inicial"
                .ColumnWidth = 13
            End With
            With .Range("D" & fila)
                .Value = "Debe"
                .ColumnWidth = 13
            End With
            With .Range("E" & fila)
                .Value = "Haber"
                .ColumnWidth = 13
            End With
            With .Range("F" & fila)
                .Value = "Debe"
                .ColumnWidth = 13
            End With
            With .Range("G" & fila)
                .Value = "Haber"
                .ColumnWidth = 13
            End With
            With .Range("A" & fila & ":G" & fila)
                .Font.Bold = True
                With .Borders(Excel.XlBordersIndex.xlEdgeBottom)
                    .LineStyle = Excel.XlLineStyle.xlContinuous
                    .Weight = Excel.XlBorderWeight.xlMedium
                End With
            End With
        End With
        ' Subaccounts are grouped under the account matching their first three characters. Amounts
        ' are signed, positive for debit and negative for credit. For example, an opening of 100
        ' plus entries of +50 and -30 give inicial 100, debe 50, haber -30 and saldo 120.
        Dim dtDatos As DataTable = consultar("SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, SUM(Case When cont_asientos.origen='Apertura' Then cont_apuntes.importe Else 0 End) inicial, SUM(Case When cont_apuntes.importe > 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) debe, SUM(Case When cont_apuntes.importe < 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) haber, Sum(cont_apuntes.importe) saldo " &
                "FROM cont_subcuentas " &
                "JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
                "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
                "JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta " &
                "WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' AND cont_asientos.origen<>'Regularizacion' AND cont_asientos.origen<>'Cierre' " &
                "GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion ORDER BY cont_cuentas.cuenta", bdEmpresaServer)
        ' Moves from the header row to row 5. If the query returns no rows, the sheet keeps only
        ' its headers.
        fila += 1
        For ind As Integer = 0 To dtDatos.Rows.Count - 1
            With exHoja

                .Range("A" & fila).Value = dtDatos.Rows(ind)("cuenta")
                .Range("B" & fila).Value = dtDatos.Rows(ind)("descripcion")
                ' Zero totals leave the cell blank instead of showing 0.00.
                If dtDatos.Rows(ind)("inicial") <> 0 Then
                    .Range("C" & fila).Value = dtDatos.Rows(ind)("inicial")
                    .Range("C" & fila).NumberFormat = "###0.00"
                End If
                If dtDatos.Rows(ind)("debe") <> 0 Then
                    .Range("D" & fila).Value = Math.Abs(dtDatos.Rows(ind)("debe"))
                    .Range("D" & fila).NumberFormat = "###0.00"
                End If
                If dtDatos.Rows(ind)("haber") <> 0 Then
                    ' haber sums negative amounts, so Abs shows it as a positive credit figure.
                    .Range("E" & fila).Value = Math.Abs(dtDatos.Rows(ind)("haber"))
                    .Range("E" & fila).NumberFormat = "###0.00"
                End If
                ' A positive saldo goes in the debit column F and a negative one in the credit
                ' column G, as a positive number. A zero saldo writes neither. For example, 120
                ' goes to F as 120 and -45 goes to G as 45.
                If dtDatos.Rows(ind)("saldo") > 0 Then
                    If dtDatos.Rows(ind)("saldo") <> 0 Then
                        .Range("F" & fila).Value = Math.Abs(dtDatos.Rows(ind)("saldo"))
                        .Range("F" & fila).NumberFormat = "###0.00"
                    End If
                Else
                    If dtDatos.Rows(ind)("saldo") <> 0 Then
                        .Range("G" & fila).Value = Math.Abs(dtDatos.Rows(ind)("saldo"))
                        .Range("G" & fila).NumberFormat = "###0.00"
                    End If
                End If


            End With
            ' Each account gets exactly one row, in the query's account order.
            fila += 1
        Next
    End Sub

End Module
