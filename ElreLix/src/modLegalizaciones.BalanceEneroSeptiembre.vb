' Builds an Excel sheet with a January–September balance for one company and one fiscal year. It
' writes a title and the company identity, then a two-level header with period and accumulated
' Debit/Credit columns. It then queries posted entries grouped by three-digit account and writes
' one row per account. The row counter fila moves down the sheet block by block, so the order of
' the writes decides the layout.
Imports Excel = Microsoft.Office.Interop.Excel

Module modLegalizaciones


    ''' <summary>
    ''' rwEmpresa must expose the cif, nombre, apellido1 and apellido2 columns. Writing starts at
    ''' row 1 whatever the sheet already holds.
    ''' </summary>
    Private Sub balanceEneroSeptiembre(exHoja As Microsoft.Office.Interop.Excel.Worksheet, rwEmpresa As DataRow, ejercicio As Integer)
        Dim fila As Integer = 1
        With exHoja.Range("A" & fila & ":G" & fila)
            .Merge(True)
            .Value = "Balance Enero - septiembre " & ejercicio
            .Font.Bold = True
            .Font.Size = 24
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        fila += 1
        With exHoja.Range("A" & fila)
            .Value = "Empresa:"
            .Font.Bold = True
        End With
        With exHoja.Range("B" & fila & ":G" & fila)
            .Merge(True)
            ' Trim drops the trailing spaces left when the surname fields are blank.
            .Value = (rwEmpresa("cif") & " - " & rwEmpresa("nombre") & " " & rwEmpresa("apellido1") & " " & rwEmpresa("apellido2")).ToString().Trim()
        End With

        fila += 1
        ' This group row sits above the Debe/Haber labels of the next row: D:E spans the period
        ' movements and F:G the accumulated balance.
        With exHoja.Range("D" & fila & ":E" & fila)
            .Merge(True)
            .Value = "Periodo"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        With exHoja.Range("F" & fila & ":G" & fila)
            .Merge(True)
            .Value = "Acumulados"
            .Font.Bold = True
            .HorizontalAlignment = Excel.Constants.xlCenter
        End With
        fila += 1
        With exHoja
            .Range("A" & fila).Value = "Cuenta"
            ' ColumnWidth applies to the whole column, so it also sizes every data row written
            ' below.
            .Range("A" & fila).ColumnWidth = 12
            .Range("B" & fila).Value = "Descripcion"
            .Range("B" & fila).ColumnWidth = 70
            .Range("C" & fila).Value = "Saldo inicial"
            .Range("C" & fila).ColumnWidth = 13
            .Range("D" & fila).Value = "Debe"
            .Range("D" & fila).ColumnWidth = 13
            .Range("E" & fila).Value = "Haber"
            .Range("E" & fila).ColumnWidth = 13
            .Range("F" & fila).Value = "Debe"
            .Range("F" & fila).ColumnWidth = 13
            .Range("G" & fila).Value = "Haber"
            .Range("G" & fila).ColumnWidth = 13
            .Range("A" & fila & ":G" & fila).Font.Bold = True
            With .Range("A" & fila & ":G" & fila).Borders(Excel.XlBordersIndex.xlEdgeBottom)
                .LineStyle = Excel.XlLineStyle.xlContinuous
                .Weight = Excel.XlBorderWeight.xlMedium
            End With
        End With
        ' Subaccounts roll up to their account by the first three characters of their code, so
        ' subaccount 4300001 adds to account 430. Entries with origin 'Apertura' go to inicial.
        ' Other entries are split by sign: positive amounts go to debe, negative ones to haber,
        ' which stays negative. saldo sums everything, opening included. Only entries dated from 1
        ' January to 30 September count, and the inner joins leave out accounts without entries.
        Dim dtDatos As DataTable = consultar("SELECT cont_cuentas.cuenta, cont_cuentas.descripcion, SUM(Case When cont_asientos.origen='Apertura' Then cont_apuntes.importe Else 0 End) inicial, SUM(Case When cont_apuntes.importe > 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) debe, SUM(Case When cont_apuntes.importe < 0 And cont_asientos.origen<>'Apertura' Then cont_apuntes.importe Else 0 End) haber, Sum(cont_apuntes.importe) saldo " &
                                             "FROM cont_subcuentas JOIN cont_apuntes ON cont_subcuentas.id = cont_apuntes.idsubcuenta " &
                                             "JOIN cont_asientos ON cont_apuntes.idasiento=cont_asientos.id " &
                                             "JOIN cont_cuentas ON SUBSTRING(cont_subcuentas.subcuenta,1,3)=cont_cuentas.cuenta " &
                                             "WHERE cont_asientos.fecha Between '" & ejercicio & "-01-01' And '" & ejercicio & "-09-30' " &
                                             "GROUP BY cont_cuentas.cuenta, cont_cuentas.descripcion " &
                                             "ORDER BY cont_cuentas.cuenta", bdEmpresaServer)
        fila += 1
        For i = 0 To dtDatos.Rows.Count - 1
            With exHoja
                .Range("A" & fila).Value = dtDatos.Rows(i)("cuenta")
                .Range("B" & fila).Value = dtDatos.Rows(i)("descripcion")
                ' Zero amounts leave the cell empty instead of showing 0.00.
                If dtDatos.Rows(i)("inicial") <> 0 Then
                    .Range("C" & fila).Value = dtDatos.Rows(i)("inicial")
                    .Range("C" & fila).NumberFormat = "###0.00"
                End If
                If dtDatos.Rows(i)("debe") <> 0 Then
                    ' haber comes back as a negative sum, so Abs shows it as a positive credit.
                    .Range("D" & fila).Value = Math.Abs(dtDatos.Rows(i)("debe"))
                    .Range("D" & fila).NumberFormat = "###0.00"
                End If
                If dtDatos.Rows(i)("haber") <> 0 Then
                    .Range("E" & fila).Value = Math.Abs(dtDatos.Rows(i)("haber"))
                    .Range("E" & fila).NumberFormat = "###0.00"
                End If
                ' A positive saldo goes to the accumulated Debe column and a negative one to
                ' Haber, as a magnitude. For example, inicial 100, debe 50 and haber -200 give
                ' saldo -50, so G shows 50.00. A zero saldo writes neither column.
                If dtDatos.Rows(i)("saldo") > 0 Then
                    If dtDatos.Rows(i)("saldo") <> 0 Then
                        .Range("F" & fila).Value = Math.Abs(dtDatos.Rows(i)("saldo"))
                        .Range("F" & fila).NumberFormat = "###0.00"
                    End If
                Else
                    If dtDatos.Rows(i)("saldo") <> 0 Then
                        .Range("G" & fila).Value = Math.Abs(dtDatos.Rows(i)("saldo"))
                        .Range("G" & fila).NumberFormat = "###0.00"
                    End If
                End If
            End With
            fila += 1
        Next i
    End Sub

End Module
