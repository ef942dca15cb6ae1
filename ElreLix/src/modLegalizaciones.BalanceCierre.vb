' Writes a year's closing trial balance for one company onto an Excel worksheet. It lays out a
' title, a company line, two grouped headings and a column header row, then fills one row per
' three-digit account. Those amounts come from a single grouped query over the year's journal
' lines. The row counter k moves down the sheet, so each block is written below the previous one.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports MySql.Data.MySqlClient

Partial Module modLegalizaciones

    Private Sub balanceCierre(ByVal exHoja As Excel.Worksheet, ByVal rwEmpresa As DataRow, ByVal ejercicio As Integer)
        ' k is the sheet row being written: the title goes in row 1, the company in row 2, the
        ' group headings in row 3, the column headers in row 4 and data rows start at row 5.
        Dim k As Integer = 1
        With exHoja.Range("A" & k & ":G" & k)
            .Merge(True)
            .Value = "Balance cierre " & ejercicio
            .Font.Bold = True
            .Font.Size = 24
            .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
        End With
        k += 1
        With exHoja
            With .Range("A" & k)
                .Value = "Empresa:"
                .Font.Bold = True
            End With
            With .Range("B" & k & ":G" & k)
                .Merge(True)
                ' Trim strips the trailing spaces left when the surname fields are empty.
                .Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString.Trim
            End With
            k += 1
            ' The "Periodo" heading spans the year's Debe/Haber movement columns D:E, and
            ' "Acumulados" spans the final balance columns F:G in the header row below.
            With .Range("D" & k & ":E" & k)
                .Merge(True)
                .Value = "Periodo"
                .Font.Bold = True
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With
            With .Range("F" & k & ":G" & k)
                .Merge(True)
                .Value = "Acumulados"
                .Font.Bold = True
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
            End With
            k += 1
        End With
        With exHoja
            .Range("A" & k).Value = "Cuenta"
            .Range("A" & k).ColumnWidth = 12
            .Range("B" & k).Value = "Descripcion"
            .Range("B" & k).ColumnWidth = 70
            .Range("C" & k).Value = "Saldo inicial"
            .Range("C" & k).ColumnWidth = 13
            .Range("D" & k).Value = "Debe"
            .Range("D" & k).ColumnWidth = 13
            .Range("E" & k).Value = "Haber"
            .Range("E" & k).ColumnWidth = 13
            .Range("F" & k).Value = "Debe"
            .Range("F" & k).ColumnWidth = 13
            .Range("G" & k).Value = "Haber"
            .Range("G" & k).ColumnWidth = 13
            .Range("A" & k & ":G" & k & "").Font.Bold = True
            With .Range("A" & k & ":G" & k).Borders(XlBordersIndex.xlEdgeBottom)
                .LineStyle = XlLineStyle.xlContinuous
                .Weight = XlBorderWeight.xlMedium
            End With
            ' Subaccounts roll up to the account whose code matches their first three characters.
            ' 'Apertura' entries count only as the opening balance, and positive and negative
            ' amounts split into debe and haber. Saldo sums every line, so it equals inicial +
            ' debe + haber. 'Cierre' entries are excluded, and the date range covers 1 January to
            ' 31 December of ejercicio.
            Dim dttCuentas As DataTable = consultar("SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, SUM(Case When cont_asientos.origen='Apertura' Then cont_apuntes.importe Else 0 End) inicial, SUM(Case When cont_apuntes.importe > 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) debe, SUM(Case When cont_apuntes.importe < 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) haber, Sum(cont_apuntes.importe) saldo FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-12-31' AND cont_asientos.origen<>'Cierre' GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion ORDER BY cont_cuentas.cuenta", bdEmpresaServer)
            ' Moves past the column header row so data starts directly beneath it.
            k += 1
            For i As Integer = 0 To dttCuentas.Rows.Count - 1
                With exHoja
                    .Range("A" & k).Value = dttCuentas.Rows(i)("cuenta")
                    .Range("B" & k).Value = dttCuentas.Rows(i)("descripcion")
                    ' Zero amounts are left as blank cells instead of being written as 0.00.
                    If dttCuentas.Rows(i)("inicial") <> 0 Then
                        .Range("C" & k).Value = dttCuentas.Rows(i)("inicial")
                        .Range("C" & k).NumberFormat = "###0.00"
                    End If
                    If dttCuentas.Rows(i)("debe") <> 0 Then
                        .Range("D" & k).Value = Math.Abs(dttCuentas.Rows(i)("debe"))
                        .Range("D" & k).NumberFormat = "###0.00"
                    End If
                    If dttCuentas.Rows(i)("haber") <> 0 Then
                        ' Haber holds the sum of negative amounts, so Math.Abs shows credits as
                        ' positive figures.
                        .Range("E" & k).Value = Math.Abs(dttCuentas.Rows(i)("haber"))
                        .Range("E" & k).NumberFormat = "###0.00"
                    End If
                    ' The sign of saldo picks the column. For example, inicial 100, debe 50 and
                    ' haber -30 give saldo 120, written as 120.00 in F. A saldo of -20 goes to G
                    ' as 20.00, and a saldo of 0 leaves both F and G blank.
                    If dttCuentas.Rows(i)("saldo") > 0 Then
                        'Saldos deudores
                        If dttCuentas.Rows(i)("saldo") <> 0 Then
                            .Range("F" & k).Value = Math.Abs(dttCuentas.Rows(i)("saldo"))
                            .Range("F" & k).NumberFormat = "###0.00"
                        End If
                    Else
                        'Saldos acreedores
                        If dttCuentas.Rows(i)("saldo") <> 0 Then
                            .Range("G" & k).Value = Math.Abs(dttCuentas.Rows(i)("saldo"))
                            .Range("G" & k).NumberFormat = "###0.00"
                        End If
                    End If
                End With
                ' Advances to the next sheet row once per account, whether or not any amount cells
                ' were filled.
                k += 1
            Next
        End With
    End Sub

End Module
